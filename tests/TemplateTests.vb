Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' The shipped templates, as File > New sizes them for a new well: each numeric curve is drawn
''' (PlotThisCurve, a scale band over the whole new range) and exported with its unit.
''' </summary>
Public Class TemplateTests
    <Theory>
    <InlineData("Batch.TGP", 5)>
    <InlineData("RatioLinLog.TGP", 3)>
    Public Sub NumericCurvesOfANewWellAreDrawnAndExported(ByVal Template As String, ByVal Count As Integer)
        Dim Formatter As New BinaryFormatter With {.Binder = New clsGPFileChecker}
        Dim Tracks As clsTrackObject
        Using s As New FileStream(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", Template), FileMode.Open, FileAccess.Read)
            Tracks = CType(CType(Formatter.Deserialize(s), clsWellProject).Item("objTrack"), clsTrackObject)
        End Using
        ModAddDepth.InitTemplate(Tracks, 1000, 1200)
        Dim Numeric As clsDataCurve() = Tracks.AllDataCurves.Where(Function(c) c IsNot Nothing AndAlso c.IsDataNumeric).ToArray
        Assert.Equal(Count, Numeric.Length)
        Dim Header As IControlLookUp = New clsGPXHeader
        Header.Add("hdrUnit", "meter")
        Header.Add("hdrWellStepSize", "1")
        Dim Las As String = ModExportLAS.CreateLASHeader(Header, Numeric, 1)
        For Each c As clsDataCurve In Numeric
            Assert.True(CBool(c.CurveAttributes.Item("PlotThisCurve")), c.DataName)
            Assert.NotNull(c.Scales.ScaleAtDepth(1000))
            Assert.NotNull(c.Scales.ScaleAtDepth(1200))
            Assert.Contains(c.DataName & "." & CStr(c.CurveAttributes.Item("Unit")) & vbTab, Las)
        Next
    End Sub
End Class
