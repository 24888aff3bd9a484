' Stores named settings in a Hashtable and writes a fixed set of them as XML text. ExportXMLRecord
' reads thirteen named keys through the string indexer and converts each to its expected type. It
' passes each one to XMLFieldValue, which wraps one field name and value in elements named after
' Root.
Option Strict On

<Serializable()> _
Public Class clsAttributes
    Implements IAggregates

    Private m_Properties As Hashtable

    Public Sub New()
        m_Properties = New Hashtable(20)
    End Sub
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        ' Hashtable.Add throws when the key is already present, so repeated keys must go through
        ' the indexer setter, which replaces the value.
        m_Properties.Add(key, value)
    End Sub
    Public Sub Clear() Implements IAggregates.Clear
        m_Properties.Clear()
    End Sub
    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_Properties.Count
        End Get
    End Property

    Default Public Overloads Property item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            If m_Properties.ContainsKey(key) Then Return m_Properties.Item(key)
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            m_Properties.Item(key) = Value
        End Set
    End Property

    Default Public Overloads Property item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            If m_Properties.ContainsKey(key) Then Return m_Properties.Item(key)
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            m_Properties.Item(key) = Value
        End Set
    End Property
    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        If m_Properties.ContainsKey(key) Then
            m_Properties.Remove(key)
        End If
    End Sub
    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        If m_Properties.ContainsKey(key) Then
            m_Properties.Remove(key)
        End If
    End Sub
    Public Function ExportXMLRecord(ByVal Indent As String, ByVal Root As String) As String
        Dim retval As String = ""
        ' Each nested level adds one tab to the indent.
        Dim IndentPlus As String = Indent & Chr(9)
        Dim intValue As Integer
        Dim StrValue As String
        Dim BoolValue As Boolean
        Dim ColorValue As Color

        retval &= Indent & "<" & Root & "_ATTRIBUTES>" & Chr(13) & Chr(10)

        With Me
            ' A missing key reads as Nothing, which converts to False, 0 or an empty Color. A
            ' missing Label or Unit writes an empty value, and a missing Color writes 0.
            BoolValue = CBool(.Item("Scaling"))
            retval &= XMLFieldValue(IndentPlus, Root, "Scaling", BoolValue.ToString)
            BoolValue = CBool(.Item("PlotThisCurve"))
            retval &= XMLFieldValue(IndentPlus, Root, "PlotThisCurve", BoolValue.ToString)
            BoolValue = CBool(.Item("PlotAnnotation"))
            retval &= XMLFieldValue(IndentPlus, Root, "PlotAnnotation", BoolValue.ToString)
            BoolValue = CBool(.Item("Wrap"))
            retval &= XMLFieldValue(IndentPlus, Root, "Wrap", BoolValue.ToString)
            StrValue = CStr(.Item("Label"))
            retval &= XMLFieldValue(IndentPlus, Root, "Label", StrValue)
            StrValue = CStr(.Item("Unit"))
            retval &= XMLFieldValue(IndentPlus, Root, "Unit", StrValue)
            intValue = CInt(.Item("PlotType"))
            retval &= XMLFieldValue(IndentPlus, Root, "PlotType", intValue.ToString)
            intValue = CInt(.Item("LineStyle"))
            retval &= XMLFieldValue(IndentPlus, Root, "LineStyle", intValue.ToString)
            intValue = CInt(.Item("HatchStyle"))
            retval &= XMLFieldValue(IndentPlus, Root, "HatchStyle", intValue.ToString)
            intValue = CInt(.Item("PlotFreq"))
            retval &= XMLFieldValue(IndentPlus, Root, "PlotFreq", intValue.ToString)
            ColorValue = CType(.Item("Color"), Color)
            ' The color is written as its signed 32-bit ARGB number, so opaque red becomes -65536.
            retval &= Me.XMLFieldValue(IndentPlus, Root, "Color", ColorValue.ToArgb.ToString)
            intValue = CInt(.Item("PlotWhich"))
            retval &= XMLFieldValue(IndentPlus, Root, "PlotWhich", intValue.ToString)
            intValue = CInt(.Item("LineWidth"))
            retval &= XMLFieldValue(IndentPlus, Root, "LineWidth", intValue.ToString)
        End With
        retval &= Indent & "</" & Root & "_ATTRIBUTES>" & Chr(13) & Chr(10)
        Return retval
    End Function

    Private Function XMLFieldValue(ByVal Indent As String, ByVal Root As String, ByVal Field As String, ByVal Value As String) As String

        Dim retval As String = ""

        ' With Root "CURVE", Field "Unit" and Value "m", this yields a CURVE_ATTR_DATA element
        ' holding CURVE_ATTR_FIELD "Unit" and CURVE_ATTR_VALUE "m". The inner lines are one tab
        ' deeper than Indent, and every line ends with CR LF.
        retval &= Indent & "<" & Root & "_ATTR_DATA>" & Chr(13) & Chr(10)

        retval &= Indent & Chr(9) & "<" & Root & "_ATTR_FIELD>" & Field & "</" & Root & "_ATTR_FIELD>" & Chr(13) & Chr(10)
        ' Only the value is escaped, turning <, >, &, quotes and apostrophes into entities; Field
        ' and Root are written as given.
        retval &= Indent & Chr(9) & "<" & Root & "_ATTR_VALUE>" & System.Security.SecurityElement.Escape(Value) & "</" & Root & "_ATTR_VALUE>" & Chr(13) & Chr(10)

        retval &= Indent & "</" & Root & "_ATTR_DATA>" & Chr(13) & Chr(10)

        Return retval

    End Function


    Private Sub ReleaseResources()
        m_Properties.Clear()
    End Sub

End Class
