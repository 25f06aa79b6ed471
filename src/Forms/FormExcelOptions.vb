Imports System.IO
Imports ExcelDataReader

Namespace Forms
''' <summary>
''' Asks which worksheet of an Excel 2003 workbook holds the hydrograph rows, and reads them. The
''' dialog is disposed when it is cancelled.
''' </summary>
Public Class FormExcelOptions

    Private m_stream As FileStream
    Private m_reader As IExcelDataReader

    ''' <summary>
    ''' Opens the workbook and lists its worksheets, the first one chosen. A file that can't be read
    ''' throws.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_stream = File.Open(fileName, FileMode.Open, FileAccess.Read)
        m_reader = ExcelReaderFactory.CreateBinaryReader(m_stream)
        Do
            ComboBoxWorksheet.Items.Add(m_reader.Name)
        Loop While m_reader.NextResult()
        ComboBoxWorksheet.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The rows of the chosen worksheet, each an array of its first four cells. The first row holds
    ''' the headers and is left out.
    ''' </summary>
    Public Function ReadData(ByVal progressBar As ProgressBar) As Object()
        Dim rows As New List(Of Object)
        m_reader.Reset()
        For sheet As Integer = 1 To ComboBoxWorksheet.SelectedIndex
            m_reader.NextResult()
        Next
        progressBar.Minimum = 0
        progressBar.Maximum = m_reader.RowCount - 1
        m_reader.Read()
        Do While m_reader.Read()
            rows.Add(New Object() {m_reader.GetValue(0), m_reader.GetValue(1), m_reader.GetValue(2), m_reader.GetValue(3)})
            progressBar.Value = rows.Count
        Loop
        Return rows.ToArray()
    End Function

    Public Sub CloseExcel()
        m_reader.Close()
        m_stream.Close()
    End Sub

    Private Sub FormExcelOptions_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If DialogResult <> Windows.Forms.DialogResult.OK Then
            CloseExcel()
            Dispose()
        End If
    End Sub
End Class
End Namespace
