Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests share the init file and materials.csv in the home folder, so they run one after
''' another; test parallelization is turned off for the assembly.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub InitFileRoundTripsTheDefaultsAndThePieceThicknesses()
        DeleteReadOnly(InitFilePath)
        Assert.True(OpenInitFile(InitializationFileOperation.Create))
        userName = "試験鉄工所"
        userSerialNumber = CalcMyId(userName, installDate, "")
        ProcessPlateThickness.From(9D)
        ProcessAngleThickness.From(4.5D)
        Dim lines = processLLine.Take(maxLLine).ToArray()
        ' The values in force at Write are the expected ones; the lines kept just before are
        ' compared after the read.
        Assert.True(OpenInitFile(InitializationFileOperation.Write))

        ' The thicknesses and the first line are changed after writing, so the asserts below can
        ' only pass if Read restores them from the file.
        ProcessPlateThickness.From(4D)
        ProcessAngleThickness.From(12D)
        processLLine(0) = ""
        Assert.True(OpenInitFile(InitializationFileOperation.Read))

        Assert.Equal(9.0, ProcessPlateThickness.Value)
        Assert.Equal(4.5, ProcessAngleThickness.Value)
        Assert.Equal(12, maxLLine)
        Assert.Equal(lines, processLLine.Take(maxLLine).ToArray())
        Assert.Equal(FontSettings.Default.Name, printerFontName)
        Assert.Equal("試験鉄工所", userName)
    End Sub

    <Fact>
    Public Sub APieceThicknessLineOutsideTheRangeReadsAsTheDefault()
        ' An out-of-range "30" and a non-numeric "x" both leave 6, while From with 3 below throws
        ' instead.
        ProcessPlateThickness.SetFromFileLine("30")
        Assert.Equal(6.0, ProcessPlateThickness.Value)
        ProcessPlateThickness.SetFromFileLine("x")
        Assert.Equal(6.0, ProcessPlateThickness.Value)
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() ProcessAngleThickness.From(3D))
    End Sub

    <Fact>
    Public Sub MaterialsRoundTripThroughTheCsvFile()
        Dim csvPath = Path.Combine(Home, "materials.csv")
        ' A header row, then a name holding a comma, quoted with doubled quotes; Load skips the
        ' header and unquotes the name.
        File.WriteAllText(csvPath, "型鋼名,単位重量(kg/m)" & vbCrLf & "C-100x50x20x2.3,4.06" & vbCrLf & """L-50x50,6"",2.5" & vbCrLf, Encoding.UTF8)
        Dim m As New Materials()
        m.Load()
        Assert.Equal({"C-100x50x20x2.3", "L-50x50,6"}, m.Collection.Select(Function(x) x.BeamType).ToArray())
        Assert.Equal(2.5, m.GetUnitWeightOrDefault("L-50x50,6"))

        m.Save()
        ' Save writes no header and quotes the comma-holding name again.
        Assert.Equal({"C-100x50x20x2.3,4.06", """L-50x50,6"",2.5"}, File.ReadAllLines(csvPath, Encoding.UTF8))
        ' Later sessions start from the built-in catalogue again.
        File.Delete(csvPath)
    End Sub

    <Fact>
    Public Sub AMissingMaterialsFileFallsBackToTheBuiltInTableOnCancel()
        File.Delete(Path.Combine(Home, "materials.csv"))
        Dim m As New Materials()
        ' With no file, the one message is answered Cancel, and the built-in table is used.
        Using answerer As New DialogAnswerer(Function(f) DialogResult.Cancel)
            m.Load()
            Assert.Single(answerer.Messages)
        End Using
        Assert.Equal(3.85, m.GetUnitWeightOrDefault("V-25x25"))
    End Sub

End Class
