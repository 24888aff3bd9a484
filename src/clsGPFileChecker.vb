Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions
Imports System.Reflection

''' <summary>A SerializationBinder that resolves the types
''' of a data file serialized by this assembly.
''' 
''' This  class  is used by the binary serialization system
''' to provide instances of the current type when trying to open
''' back data file serialized by a previous version of the assembly
''' It will be used to provide every  type that the  deserialization
''' has to find in this assembly.
''' </summary>
Public NotInheritable Class clsGPFileChecker
    Inherits SerializationBinder
    Private Checked As Boolean = False
    Public Overrides Function BindToType(ByVal assemblyName As String, _
                                ByVal typeName As String) _
                                            As System.Type

        ' the current assembly name
        Dim currentAssembly As String = _
            Assembly.GetExecutingAssembly().FullName
        Dim myMatchCollection As MatchCollection
        Dim MyCurrentAssembly As String
        Dim tyType As Type = Nothing
        Dim MyRegEx As String
        MyRegEx = "(?i)version[^,]*"
        myMatchCollection = Regex.Matches(assemblyName, MyRegEx)
        MyCurrentAssembly = "(?i)PelleDex"
        Static V As String = ""
        If myMatchCollection.Count > 0 And V = "" Then
            V = myMatchCollection(0).Value.ToString
        End If
        ' tests to see if I am looking for a
        ' type in the current assembly
        myMatchCollection = Regex.Matches(assemblyName, MyCurrentAssembly)
        If myMatchCollection.Count = 0 And Not Checked Then
            Throw New Exception("Expected a GP_Net  file")
        End If
        If myMatchCollection.Count > 0 Then Checked = True
        ' use the built-in type finder
        tyType = Type.GetType(String.Format( _
            "{0}, {1}", typeName, assemblyName))
        If tyType Is Nothing Then
            Throw New Exception("Wrong or newer file version, please upgrade your GP program" & _
                                vbCrLf & "expecting GP_Net  " & V & " or later")
        End If

        ' all done
        Return tyType

    End Function ' Function BindToType

End Class ' NotInheritable Class clsGPFileChecker
