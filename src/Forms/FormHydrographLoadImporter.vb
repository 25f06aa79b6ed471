' Imports hydrograph inflow data from a CSV or Excel 2003 file into a chosen hydraulic model
' database. The user must pick the model, then the data file, then press Import, and each step
' enables the next button. Reading groups rows by node label and hydrograph index into
' NodeCollection, which is the state shared between the read and write halves. Writing then looks
' up each label in the model and appends one inflow entry for each grouped hydrograph. The entry's
' time and flow rows are set in minutes and cfs.
Imports System.IO
Imports System.ComponentModel
Imports WaterObjects.NET.HydrographLoadImporter.Support
Imports WaterObjects.NET.HydrographLoadImporter.Forms

Imports Haestad.Domain
Imports Haestad.Domain.StormSewer
Imports Haestad.Support.Support
Imports Haestad.Support.Units


Namespace Forms
Public Class FormHydrographLoadImporter

#Region "Private Members"
    ''' <summary>
    ''' Set by the browse handlers; OpenModel reads modelFilePath, and ReadDataFile reads
    ''' sourceDataFilePath.
    ''' </summary>
    Private modelFilePath As String
    ' File path as string.
    Private sourceDataFilePath As String

    ' Hydraulic model variable
    Private m_hydraulicModel As HydraulicModel
    ' Hydrograph collection 
    Private m_nodeList As Dictionary(Of String, HydrographCollector)
    ''' <summary>
    ''' Created again for each Excel read and disposed in that read's Finally block.
    ''' </summary>
    Private excelOptionsForm As FormExcelOptions
#End Region

#Region " Constructor "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region
    Private Sub OpenModel()
        ' Data browsing stays disabled until the model opens, so reading and writing never run
        ' without an open model.
        If Me.HydraulicModel.Open(modelFilePath) Then
            ButtonBrowseData.Enabled = True
            ButtonBrowseData.Select()
        Else
            MessageBox.Show("Failed to open the hydraulic model", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

#Region " Read and Write Data "

    ' Initiate Import 
    Private Function InitiateImport() As Boolean
        ' Writing runs only after the whole file has been read into NodeCollection. A read failure
        ' re-enables data browsing so another file can be picked, but a write failure leaves all
        ' buttons as they are.
        If Not ReadDataFile() Then
            MessageBox.Show("Failed to read Data file", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ButtonBrowseData.Enabled = True
            Return False
        End If

        If Not WriteDataToModel() Then
            MessageBox.Show("Failed to create hydrographs.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ' Read Data file its based on the extension
    Private Function ReadDataFile() As Boolean

        ' Stays False for an unsupported extension and for any exception thrown while reading,
        ' including parse errors from StoreHydrographData.
        Dim isRead As Boolean = False
        Try
            ' set the cursor to HourGlasss
            Cursor.Current = Cursors.WaitCursor

            ' get the extension, based on file type call the 
            ' respective method
            Dim extension As String = IO.Path.GetExtension(sourceDataFilePath).ToLower()
            ' The comparison ignores case, so ".xlsx" or any other extension leaves
            ' isRead False and the import fails.
            If extension = ".xls" Then
                ' EXCEL file 
                isRead = ReadExcelFile()
            ElseIf extension = ".csv" Then
                ' CSV extension
                isRead = ReadCsvFile()
            End If
        Catch ex As Exception
            isRead = False
        Finally
            ' set the cursor to Default
            Cursor.Current = Cursors.Default
        End Try

        Return isRead
    End Function



    ' Read Excel files
    Private Function ReadExcelFile() As Boolean
        ' The options dialog is modal, so ReadData runs only after the user closes it.
        excelOptionsForm = New FormExcelOptions(sourceDataFilePath)
        excelOptionsForm.ShowDialog(Me)
        ' If the options form has already been disposed when the dialog returns, nothing is read
        ' and the import fails.
        If Not excelOptionsForm.IsDisposed Then
            Try
                Dim data As Object()
                data = excelOptionsForm.ReadData(ProgressBarImport)
                ' Cleared just before storing, so a second import never mixes in rows from an
                ' earlier file.
                NodeCollection.Clear()
                For Each row As Object() In data
                    StoreHydrographData(row)
                Next
            Finally
                ' Runs even if ReadData or StoreHydrographData throws, so Excel is closed before
                ' the exception reaches the Catch in ReadDataFile.
                excelOptionsForm.CloseExcel()
                excelOptionsForm.Close()
                excelOptionsForm.Dispose()
            End Try
        Else
            Return False
        End If
        Return True
    End Function

    ' Read CSV files
    Private Function ReadCsvFile() As Boolean
        Try
            Using reader As StreamReader = New StreamReader(sourceDataFilePath)
                ' The text is split on the first character of Environment.NewLine, so on Windows
                ' each later line keeps a leading line feed; StoreHydrographData trims it from the
                ' label.
                Dim lines As Object() = reader.ReadToEnd.Split(Environment.NewLine)
                Dim length As Integer = lines.Length

                ' set progress bar
                ProgressBarImport.Maximum = length - 1
                ProgressBarImport.Minimum = 0

                ' create hydrograph collection. 
                ' NOTE: lines(0) is read has headers of file
                NodeCollection.Clear()
                Dim i As Integer
                ' Starts at 1 to skip the header line. Value goes up to length - 1, which matches
                ' the Maximum set above.
                For i = 1 To length - 1
                    ' get line and split the string components
                    ' store it into the list
                    Dim row As Object()
                    row = lines(i).Split(",")
                    ' Rows without exactly four fields are skipped without warning, for example a
                    ' blank trailing line that yields one field.
                    If row.Length = 4 Then
                        StoreHydrographData(row)
                    End If
                    ProgressBarImport.Value = i
                Next

            End Using

        Catch ex As Exception
            ' Any read or parse error fails the whole CSV read, and NodeCollection may be left
            ' holding the rows stored so far.
            Return False
        End Try

        Return True
    End Function

 
    ' Create hydrograph data and its storing in temporary memory
    Private Sub StoreHydrographData(ByVal data As Array)
        ' variables declaration
        Dim element As Hydrograph
        Dim collector As HydrographCollector

        ' get ID
        Dim label As String
        ' The fields are label, hydrograph index, time in minutes and flow in cfs. Converting
        ' non-numeric text in the last three throws.
        label = CType(data(0), String).Trim(ControlChars.Lf)
        ' item
        Dim item As HydrographItem
        item = New HydrographItem(CType(data(2), Double), CType(data(3), Double))


        ' Example: rows "MH-1,0,0,0.5" and "MH-1,0,5,1.2" give one collector for MH-1 with
        ' hydrograph 0 holding two items. A later "MH-1,1,0,2" adds a second hydrograph to that
        ' collector.
        If Not NodeCollection.ContainsKey(label) Then
            collector = New HydrographCollector(label)
            element = New Hydrograph(CType(data(1), Integer))
            element.Add(item)
            collector.Add(element)
            NodeCollection.Add(label, collector)
        Else
            collector = NodeCollection(label)
            ' A Nothing result means this label has no hydrograph with that index yet, so a new
            ' one is started.
            element = collector.Element(CType(data(1), Integer))
            If element Is Nothing Then
                element = New Hydrograph(CType(data(1), Integer))
                element.Add(item)
                collector.Add(element)
            Else
                element.Add(item)
            End If
        End If

    End Sub

    ' Write data to model
    Private Function WriteDataToModel() As Boolean
        ' One progress step per distinct label.
        ProgressBarImport.Minimum = 0
        ProgressBarImport.Value = 0
        ProgressBarImport.Maximum = NodeCollection.Count


        Try
            Cursor.Current = Cursors.WaitCursor
            Dim index As Integer
            Dim nodeIDs As HmIDCollection
            Dim inflowManager As IInflowListCollectionFieldListManager
            For Each item As KeyValuePair(Of String, HydrographCollector) In NodeCollection
                'find the label in the node
                nodeIDs = CType(HydraulicModel.DomainDataSet, IDomainDataSetSearch).GetDomainElementIDsForLabel(item.Key, True)
                ' Only a label that matches exactly one element is written; all other labels are
                ' skipped after a message.
                If isCorrectID(nodeIDs, item.Key) Then
                    index = nodeIDs(0)
                    ' The inflow list field is resolved through the element's type manager, so the
                    ' same code serves any element type that carries this field.
                    Dim inflowField As IInflowListCollectionField = CType(DomainElementManager(index).DomainElementField( _
                                            "InflowList", _
                                            "InfiltrationAndInflow"), _
                                            IInflowListCollectionField)
                    inflowManager = CType(inflowField.GetValue(index), IInflowListCollectionFieldListManager)
                    Dim inflowTypeField As IEditField = CType(inflowManager.Field("InflowType"), IEditField)
                    Dim hydrographField As IField = inflowManager.Field("HydrographLoadType_HydrographIndex")

                    For Each currentHydrograph As Hydrograph In item.Value
                        ' data
                        Dim row As Integer
                        ' Each grouped hydrograph becomes a new inflow row whose type is set to 1.
                        ' Existing rows are kept because this only appends.
                        row = inflowManager.Add()
                        inflowTypeField.SetValue(row, 1)
                        ' The new row's hydrograph index selects the hydrograph list field that
                        ' belongs to this inflow entry.
                        Dim hydrographListField As IInflowHydrographListCollectionField = CType(inflowField.GetHydrographFieldFor( _
                                                    index, _
                                                    CType(hydrographField.GetValue(row), Integer)), _
                                                    IInflowHydrographListCollectionField)
                        Dim inflowHydrographList_Manager As IInflowHydrographListCollectionFieldListManager
                        inflowHydrographList_Manager = CType(hydrographListField.GetValue(index), _
                                                                    IInflowHydrographListCollectionFieldListManager)
                        Dim timeField As IEditField = CType(inflowHydrographList_Manager.Field( _
                                                                "InflowHydrographList_HydrographTime"), _
                                                                IEditField)
                        Dim flowField As IEditField = CType(inflowHydrographList_Manager.Field( _
                                                                "InflowHydrographList_HydrographFlow"), _
                                                                IEditField)
                        ' set time and flow unit
                        CType(timeField, IUnitizedField).WorkingUnitIndex = UnitConversionManager.UnitIndex.Duration__min
                        ' Working units are set so the stored values are read as minutes and cubic
                        ' feet per second, matching the units of the file columns.
                        CType(flowField, IUnitizedField).WorkingUnitIndex = UnitConversionManager.UnitIndex.FlowRate__cfs

                        For Each data As HydrographItem In currentHydrograph
                            Dim hydrographDataRow As Integer
                            hydrographDataRow = inflowHydrographList_Manager.Add()
                            timeField.SetValue(hydrographDataRow, data.TimeInMin)
                            flowField.SetValue(hydrographDataRow, data.FlowInCfs)
                        Next
                        ' The filled hydrograph list is written back before the inflow manager, so
                        ' each entry holds its rows when the element's inflow list is saved.
                        hydrographListField.SetValue(index, inflowHydrographList_Manager)
                    Next

                    inflowField.SetValue(index, inflowManager)
                    ProgressBarImport.Value += 1
                Else
                    ' Skipped labels shrink the Maximum, so after the last node the bar ends full.
                    ProgressBarImport.Maximum -= 1
                End If
            Next

        Catch ex As Exception
            ' Any exception stops the loop and reports failure. Nodes written before it are not
            ' undone here.
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return True
    End Function

    ' Check if there is only one element with given label
    Private Function isCorrectID(ByVal nodeIDs As HmIDCollection, ByVal elementLabel As String) As Boolean
        'Check if there is no node with given label
        If nodeIDs.Count = 0 Then
            ' Shows a message for each label that matches no node, and the caller then skips that
            ' label.
            MessageBox.Show("Node label '" & elementLabel & "' does not exit. It has been skipped.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        'Check if multiple nodes with given label
        If nodeIDs.Count > 1 Then
            MessageBox.Show("Multiple nodes found for '" & elementLabel & _
                            "' Node, the in the list with ID = " & nodeIDs(0) & _
                            " has been use", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Looks up the element's type ID to get the manager that owns elements of that type.
    ''' </summary>
    Private Function DomainElementManager(ByVal id As Integer) As IDomainElementManager
        Dim elementTypeID As Integer = HydraulicModel.DomainDataSet.DomainElementTypeID(id)
        Return CType(HydraulicModel.DomainDataSet.DomainElementManager(elementTypeID), _
                                IDomainElementManager)
    End Function

#End Region

#Region " Button Clik Events "
    ' Open model
    Private Sub ButtonBrowseModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ButtonBrowseModel.Click
        ' The button stays disabled after this click, even if the dialog is cancelled.
        ButtonBrowseModel.Enabled = False
        Dim model As New OpenFileDialog()
        model.CheckPathExists = True
        model.CheckFileExists = True
        model.Title = "Select hydraulic model database file"
        model.Multiselect = False
        model.Filter = "Model Database| *.swg.mdb"

        If model.ShowDialog() = Windows.Forms.DialogResult.OK Then
            modelFilePath = model.FileName
            TextBoxModelPath.Text = modelFilePath
            ' Lets the text box repaint before OpenModel, which may take time on a large database.
            Application.DoEvents()
            OpenModel()
        End If
        model.Dispose()
    End Sub

    ' Open CSV or Excel data file
    Private Sub ButtonBrowseData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ButtonBrowseData.Click

        Dim data As New OpenFileDialog()
        data.CheckPathExists = True
        data.CheckFileExists = True
        data.Multiselect = False
        data.Title = "Select a csv file"
        data.Filter = "Excel 2003, CSV files| *.xls;*.csv|Excel 2003| *.xls|CSV files| *.csv"
        'Show the dialog and get result.
        If data.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sourceDataFilePath = data.FileName
            TextBoxDataFilePath.Text = sourceDataFilePath
            ' Disabled so the selected file cannot change before Import is pressed.
            ButtonBrowseData.Enabled = False
            ButtonImport.Enabled = True
            ButtonImport.Select()
        End If
        data.Dispose()
    End Sub

    ' Import inflow hydrography data
    Private Sub ButtonImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ButtonImport.Click
        ' Disabled so the same file cannot be imported twice. It is not enabled again afterwards.
        ButtonImport.Enabled = False
        If InitiateImport() Then
            TextBoxDataFilePath.Text = " - = - = - Import Completed - = - = - "
        Else
            TextBoxDataFilePath.Text = " - = - Well, something went wrong - = - "

        End If
    End Sub

    Private Sub FormHydrographLoadImporter_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' clean up the resourceses.
        If Not (HydraulicModel.DataSource Is Nothing) Then
            ' The model's data source is closed only if a model was opened. Otherwise the getter
            ' creates an empty HydraulicModel just for this check.
            HydraulicModel.DataSource.Close()
        End If
    End Sub
#End Region

#Region " Properties "
    Private ReadOnly Property HydraulicModel() As HydraulicModel
        Get
            ' Created lazily on first use, so the form holds a single model instance for its
            ' lifetime.
            If m_hydraulicModel Is Nothing Then
                m_hydraulicModel = New HydraulicModel()
            End If
            Return m_hydraulicModel
        End Get
    End Property

    Private ReadOnly Property NodeCollection() As Dictionary(Of String, HydrographCollector)
        Get
            ' Created lazily and shared by the CSV and Excel readers and by WriteDataToModel,
            ' keyed by node label.
            If m_nodeList Is Nothing Then
                m_nodeList = New Dictionary(Of String, HydrographCollector)
            End If
            Return m_nodeList
        End Get
    End Property
#End Region
End Class
End Namespace
