Imports Dravarel.MGDS

''' <summary>
''' 線分割 (line division): dividing furring strips (J29), cutting a line (J30), the web direction
''' and colours of members (J31, J32) and the automatic run (J33), on Drawings/divide.man.
''' </summary>
Public Class LineDivisionTests

    ''' <summary>
    ''' Lists the drawing's objects matching the pattern (F3), highlights the one named, if any,
    ''' and selects the highlighted rows (F5), or all rows (F7), as a user does before a job.
    ''' </summary>
    Private Shared Sub SelectObjects(s As ProgramSession, pattern As String, Optional name As String = Nothing)
        s.Form.Txtlook.Text = pattern
        s.Click(s.Form.mnuShowObject)
        If name Is Nothing Then
            s.Click(s.Form.mnuSelectAllObject)
        Else
            s.Form.ObjList.SelectedIndex = s.Form.ObjList.Items.Cast(Of String)().ToList().FindIndex(Function(r) r.Split(","c)(1) = name)
            s.Click(s.Form.mnuSelin)
        End If
    End Sub

    ''' <summary>
    ''' The records of each object of the drawing as the CAD holds it now (saved and read back in
    ''' the stand-in's format), by object name; the OBJECT record comes first.
    ''' </summary>
    Private Shared Function Saved(s As ProgramSession) As Dictionary(Of String, List(Of String))
        Using conv As New Conversation
            conv.Start()
            Cad.DocSave()
        End Using
        Dim objects As New Dictionary(Of String, List(Of String))
        Dim current As List(Of String) = Nothing
        For Each line In File.ReadAllLines(s.DrawingPath)
            If line.StartsWith("OBJECT ") Then
                current = New List(Of String)
                objects(line.Split(""""c)(1)) = current
            ElseIf line.StartsWith("LAYER ") Then
                current = Nothing
            End If
            If current IsNot Nothing Then current.Add(line)
        Next
        Return objects
    End Function

    Private Shared Function PickFile(ParamArray picks As String()) As String
        Dim picksPath = Path.GetTempFileName()
        File.WriteAllLines(picksPath, picks)
        Environment.SetEnvironmentVariable("CADSTUB_PICKS", picksPath)
        Return picksPath
    End Function

    <Fact>
    Public Sub DivideFsCutsEachAcceptedPairIntoANamedMemberWithItsAttributesLabelAndDirection()
        Using s As New ProgramSession("divide.man", Sub()
                                                        processStreetName = "A"
                                                        processProject = "試験工事"
                                                    End Sub)
            SelectObjects(s, "**", "下地")
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved(s)

            Assert.Empty(s.Dialogs.Messages)
            Assert.Equal({"LINE 3 4 ""DEFAULT"" 0,2000,0 2500,2000,0", "LINE 4 7 ""DEFAULT"" 0,2040,0 2500,2040,0",
                          "LINE 5 4 ""DEFAULT"" 4000,500,0 4080,500,0", "LINE 6 4 ""DEFAULT"" 4000,1000,0 4500,1000,0 4500,1500,0"},
                         d("下地").Skip(1))
            ' Web 7 above: web 上, no turn about x; the lower numbers run leftward, so y is π.
            Dim c50 = d("FS:C:50:03000mm")
            Assert.Equal("OBJECT 4 ""FS:C:50:03000mm"" 1500,525,0 0,3.1415926535897931,0 1", c50(0))
            Assert.Equal({"LINE 1 7 ""DEFAULT"" 0,550,0 3000,550,0", "LINE 2 4 ""DEFAULT"" 0,500,0 3000,500,0"}, c50.Where(Function(r) r.StartsWith("LINE")))
            Assert.Single(c50, Function(r) r.StartsWith("TEXT 3 8 ""ゴシック50"" ""BC"" ") AndAlso r.EndsWith("""^(DAI)"""))
            For Each att In {"RDWD"" ""上", "RDMN"" ""C-100x50x20x2.3", "RDLG"" ""3000.0", "RDSN"" ""A", "RCN4"" ""試験工事",
                             "RDLC"" ""縦", "RDUW"" ""4.06", "RDSM"" ""12.18", "RDPT"" ""通常", "RDWN"" "" 0", "RDHN"" "" 2", "RDYD"" ""左"}
                Assert.Contains("ATT """ & att & """", c50)
            Next
            Assert.Equal(41, c50.Where(Function(r) r.StartsWith("ATT")).Count())
            ' Web 7 below: web 下 and the member turned half about x.
            Dim c45 = d("FS:C:45:02000mm")
            Assert.Equal("OBJECT 5 ""FS:C:45:02000mm"" 1000,1222.5,0 3.1415926535897931,3.1415926535897931,0 1", c45(0))
            Assert.Contains("ATT ""RDWD"" ""下""", c45)
            Assert.Contains("ATT ""RDMN"" ""C-75x45x15x2.3""", c45)
            Assert.Equal({"FS-A,FS:C:45:02000mm, 1, 5", "FS-A,FS:C:50:03000mm, 1, 4"}, s.Form.SelList.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub TheLLineTableDecidesTheMemberTypeAndTheSettingsExcludeColoursAndDashedLines()
        ' Colour 2 excluded; labels at the fixed place, 200 left of and 30 above the member's hook.
        Using s As New ProgramSession("divide.man", Sub()
                                                        undetColor = 4
                                                        processAibanAdjust = 0
                                                    End Sub)
            SelectObjects(s, "**", "下地2")
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved(s)

            Assert.Contains("ATT ""RDMN"" ""K-100x100x2.3""", d("FS:K:100:03000mm"))
            Assert.Contains("TEXT 3 8 ""ゴシック50"" ""BC"" 1300,5080,0 ""^(DAI)""", d("FS:K:100:03000mm"))
            Assert.Contains("ATT ""RDMN"" ""2CB-100x100x2.3""", d("FS:2CB:100:02500mm"))
            Assert.Contains("ATT ""RDHR"" ""2""", d("FS:2CB:100:02500mm"))
            Assert.Contains("ATT ""RDMN"" ""2CW-75x96x2.3""", d("FS:2CW:96:02000mm"))
            ' The middle line of the 2CB pair, the colour-2 pair and the dashed pair stay.
            Assert.Equal({2, 4, 8, 9, 10, 11}.Select(Function(p) "LINE " & p), d("下地2").Skip(1).Select(Function(r) String.Join(" ", r.Split(" "c).Take(2))))
        End Using
    End Sub

    <Fact>
    Public Sub CancelStopsTheDivisionAfterTheLineInHand()
        Using s As New ProgramSession("divide.man")
            Dim maximum As Integer
            s.Dialogs.Answer = Function(f) If(s.Dialogs.Messages.LastOrDefault() = "一時停止：処理を続けますか？", DialogResult.No, DialogAnswerer.AcceptButtonResult(f))
            AddHandler s.Form.ProgressBar.VisibleChanged, Sub()
                                                              If Not s.Form.ProgressBar.Visible Then Return
                                                              maximum = s.Form.ProgressBar.Maximum
                                                              s.Form.BeginInvoke(Sub() s.Form.btn_Cancel.PerformClick())
                                                          End Sub
            SelectObjects(s, "**", "下地")
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved(s)

            Assert.Equal(8, maximum)
            Assert.False(s.Form.ProgressBar.Visible)
            Assert.Equal("divide.man", s.Form.Text)
            ' The first pair is a member, without the closing count of its neighbours; the rest stays.
            Assert.Contains("ATT ""RDWN"" ""0""", d("FS:C:50:03000mm"))
            Assert.False(d.ContainsKey("FS:C:45:02000mm"))
            Assert.Equal(7, d("下地").Count)
        End Using
    End Sub

    <Fact>
    Public Sub DivideFsInLineModePutsTheSelectedLinesIntoOneDBObject()
        Using s As New ProgramSession("divide.man")
            s.Form.OptPrim.Checked = True
            SelectObjects(s, "**", "切断")
            s.Form.objna.Text = "FS:C:50:03000mm"
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved(s)

            Assert.Equal(5, d("DB:").Count)
            Assert.Single(d("切断"))
            Assert.Empty(s.Form.SelList.Items)
            Assert.EndsWith(",DB:, 2, 14", CStr(s.Form.ObjList.Items(s.Form.ObjList.Items.Count - 1)))
        End Using
    End Sub

    <Fact>
    Public Sub DivideFsWantsExactlyOneObjectInTheSelectionList()
        Using s As New ProgramSession("divide.man")
            s.Click(s.Form.mnuDivideFs)
            SelectObjects(s, "下地*")
            s.Click(s.Form.mnuDivideFs)

            Assert.Equal({"選択ボタンで選択リストに変換するオブジェクトを指定してください", "変換するオブジェクトは１つにしてください"}, s.Dialogs.Messages)
            Assert.Equal(8, Saved(s)("下地").Count - 1)
        End Using
    End Sub

End Class
