Imports System.IO
Imports System.Reflection
Imports WaterObjects.NET.HydrographLoadImporter.Forms

''' <summary>
''' Drives the importer's form as its buttons do, without the file dialogs: the paths that a dialog
''' would give are set on the form's own fields.
''' </summary>
Friend Class FormDriver
    Implements IDisposable

    Public ReadOnly Form As New FormHydrographLoadImporter()
    Public ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub New()
        Form.Show()
    End Sub

    Public Function WriteFile(ByVal name As String, ByVal ParamArray lines As String()) As String
        Dim fileName As String = Path.Combine(Folder, name)
        File.WriteAllText(fileName, String.Join(vbCrLf, lines) & vbCrLf)
        Return fileName
    End Function

    Public Sub OpenModel(ByVal fileName As String)
        SetField("modelFilePath", fileName)
        Invoke("OpenModel")
    End Sub

    ''' <summary>Imports the data file as Import Data does once Brwose Data has chosen it.</summary>
    Public Sub Import(ByVal fileName As String)
        SetField("sourceDataFilePath", fileName)
        Form.ButtonImport.Enabled = True
        Form.ButtonImport.PerformClick()
    End Sub

    ''' <summary>Answers the Excel options dialog once it shows.</summary>
    Public Sub AnswerExcelOptions(ByVal answer As Action(Of FormExcelOptions))
        Dim timer As New Timer() With {.Interval = 100, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   For Each openForm As Form In Application.OpenForms
                                       If TypeOf openForm Is FormExcelOptions Then
                                           timer.Dispose()
                                           answer(CType(openForm, FormExcelOptions))
                                           Return
                                       End If
                                   Next
                               End Sub
    End Sub

    Public Function Invoke(ByVal name As String) As Object
        Return GetType(FormHydrographLoadImporter).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form, Nothing)
    End Function

    Public Sub SetField(ByVal name As String, ByVal value As Object)
        GetType(FormHydrographLoadImporter).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Form, value)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
