Imports System.IO
Imports WaterObjects.NET.HydrographLoadImporter.Forms
Imports WaterObjects.NET.HydrographLoadImporter.Support
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests run the importer against the stub's text-file model: a model is written, opened,
''' imported into and closed, and the rewritten file is compared line by line. Parallel runs are
''' turned off, so at most one FormExcelOptions sits in Application.OpenForms when
''' AnswerExcelOptions looks for it.
''' </summary>
Public Class ImportTests
    ''' <summary>
    ''' Two nodes with no inflow or point rows; their labels are what the first column of the data
    ''' files names.
    ''' </summary>
    Private Shared ReadOnly Model As String() = {"Node,1,MH-1", "Node,2,MH-2"}
    Private Shared ReadOnly XlsFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "Hydrographs.xls")
    ' What the rows of the CSV file below, or of the second sheet of Hydrographs.xls, give: one
    ' inflow row per hydrograph on each node, and the points of each hydrograph in file order.
    Private Shared ReadOnly Imported As String() = {"Node,1,MH-1", "Node,2,MH-2",
        "Point,1,1,0,0", "Point,1,1,10,5.5", "Point,1,1,20,3", "Point,1,2,0,1", "Inflow,1,1,1", "Inflow,1,1,2",
        "Point,2,1,0,2", "Inflow,2,1,1"}

    <Fact>
    Public Sub TheMainFormStartsWithOnlyBrowseModelEnabled()
        Using form As New FormHydrographLoadImporter()
            Assert.NotNull(form.Icon)
            Assert.True(form.ButtonBrowseModel.Enabled)
            Assert.False(form.ButtonBrowseData.Enabled)
            Assert.False(form.ButtonImport.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseModelOpensTheModelAndEnablesBrowseData()
        Using driver As New FormDriver()
            driver.OpenModel(driver.WriteFile("Test.swg.mdb", Model))
            Assert.True(driver.Form.ButtonBrowseData.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoModelDoesNotOpenAndIsLeftAsItWas()
        Using driver As New FormDriver()
            Dim fileName As String = driver.WriteFile("Data.swg.mdb", "Label,Hydrograph,Time,Flow", "MH-1,1,0,0")
            Dim before As String = File.ReadAllText(fileName)
            Dim model As New HydraulicModel()
            Assert.False(model.Open(fileName))
            Assert.Null(model.DataSource)
            Assert.Equal(before, File.ReadAllText(fileName))
        End Using
    End Sub

    <Fact>
    Public Sub CsvImportGroupsRowsByLabelAndIndexSkipsShortRowsAndClosingSavesTheModel()
        Using driver As New FormDriver()
            Dim modelFile As String = driver.WriteFile("Test.swg.mdb", Model)
            driver.OpenModel(modelFile)
            driver.Import(driver.WriteFile("Data.csv", "Label,Hydrograph,Time,Flow", "MH-1,1,0,0", "MH-1,1,10,5.5",
                                           "MH-1,2,0,1", "MH-2,1,0,2", "MH-1,1,20,3", "no four fields"))
            Assert.Equal(" - = - = - Import Completed - = - = - ", driver.Form.TextBoxDataFilePath.Text)
            driver.Form.Close()
            Assert.Equal(Imported, File.ReadAllLines(modelFile))
        End Using
    End Sub

    <Fact>
    Public Sub ANewInflowRowTakesTheNodesNextHydrographIndexNotTheFilesOne()
        Using driver As New FormDriver()
            Dim modelFile As String = driver.WriteFile("Test.swg.mdb", "Node,1,MH-1", "Inflow,1,1,1", "Inflow,1,1,2", "Point,1,1,0,9")
            driver.OpenModel(modelFile)
            driver.Import(driver.WriteFile("Data.csv", "Label,Hydrograph,Time,Flow", "MH-1,1,0,4"))
            driver.Form.Close()
            Assert.Equal({"Node,1,MH-1", "Inflow,1,1,1", "Inflow,1,1,2", "Inflow,1,1,3", "Point,1,1,0,9", "Point,1,3,0,4"},
                         File.ReadAllLines(modelFile))
        End Using
    End Sub

    <Fact>
    Public Sub XlsImportThroughTheOptionsDialogGivesWhatTheCsvRowsGive()
        Using driver As New FormDriver()
            Dim modelFile As String = driver.WriteFile("Test.swg.mdb", Model)
            driver.OpenModel(modelFile)
            driver.AnswerExcelOptions(Sub(options)
                                          options.ComboBoxWorksheet.SelectedIndex = 1
                                          options.ButtonOK.PerformClick()
                                      End Sub)
            driver.Import(XlsFile)
            driver.Form.Close()
            Assert.Equal(Imported, File.ReadAllLines(modelFile))
        End Using
    End Sub

    <Fact>
    Public Sub CancelInTheExcelOptionsDialogFailsTheRead()
        Using driver As New FormDriver()
            driver.SetField("sourceDataFilePath", XlsFile)
            driver.AnswerExcelOptions(Sub(options) options.ButtonCancel.PerformClick())
            Assert.False(CBool(driver.Invoke("ReadExcelFile")))
        End Using
    End Sub

    <Fact>
    Public Sub ReadDataGivesTheChosenSheetsRowsWithoutItsHeaders()
        Dim options As New FormExcelOptions(XlsFile)
        options.ComboBoxWorksheet.SelectedIndex = 1
        Dim rows As Object() = options.ReadData(New ProgressBar())
        options.CloseExcel()
        Assert.Equal(5, rows.Length)
        Assert.Equal(New Object() {"MH-1", 1.0, 0.0, 0.0}, CType(rows(0), Object()))
        Assert.Equal(New Object() {"MH-1", 1.0, 20.0, 3.0}, CType(rows(4), Object()))
    End Sub
End Class
