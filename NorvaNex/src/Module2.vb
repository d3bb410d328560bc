' Keeps the program's settings in a line-per-value INI text file in the user's Documents folder,
' supplies first-run defaults, and checks registration data at startup. OpenInitFile is the entry
' point for settings: Write saves the shared globals in a fixed order and marks the file
' read-only, Read clears that attribute and parses the same order back, and Create only assigns
' defaults in memory. Read also verifies a character-code checksum and compares the stored serial
' with one rebuilt by CalcMyId from the user name and install date. CheckPassword compares the
' stored password with a code from CorrectPassword and shows FrmKey when they differ.
' CheckPassword relies on userSerialNumber, installDate, userPassword and programStartTime, so
' OpenInitFile should run before it.
Imports System.IO

Module Module2

    ''' <summary>
    ''' Selects what OpenInitFile does; a value outside these three throws
    ''' InvalidOperationException, which that function's error handler turns into a message and a
    ''' False result.
    ''' </summary>
    Public Enum InitializationFileOperation
        Write = -1
        Read = 0
        Create = 1
    End Enum
    Public Function CheckPassword() As Boolean

        ' A current time earlier than programStartTime is treated as the clock having been moved
        ' back. OpenInitFile sets programStartTime to Today and a successful check sets it to Now.
        ' In that case the INI file beside the executable is marked read-only and the process
        ' ends.
        If Now < programStartTime Then
            MsgBox("システムが不安定です。" & vbLf & vbCr & "強制終了します。")
            Dim filepath As String
            filepath = My.Application.Info.AssemblyName & ".INI"
            ' A drive root such as "C:\" is three characters long and already ends in a separator,
            ' so no extra backslash is added; any longer directory path needs one.
            If Len(My.Application.Info.DirectoryPath) <= 3 Then
                filepath = My.Application.Info.DirectoryPath & filepath
            Else
                filepath = My.Application.Info.DirectoryPath & "\" & filepath
            End If
            SetAttr(filepath, FileAttribute.ReadOnly)
            End
        Else
            ' Records this moment so that a later call can detect a clock set earlier than it.
            programStartTime = Now
        End If
        Dim pincode As Integer
        ' The expected code depends only on the serial and the install date. Str$ puts a leading
        ' space before non-negative numbers, so it is trimmed before the text comparison; 1234
        ' becomes " 1234" and then "1234".
        pincode = CorrectPassword(userSerialNumber, installDate)
        If Trim$(Str$(pincode)) <> userPassword Then
            ' After a mismatch, a numeric stored password moves the dialog vertically by (pincode
            ' - 5000) \ 33 pixels. For example, 8300 moves it 100 down, and a non-numeric password
            ' (0) moves it 151 up.
            pincode = If(IsNumeric(userPassword), CInt(Trim$(userPassword)), 0)
            Using Frm As New FrmKey
                With Frm
                    .Top += (pincode - 5000) \ 33
                    ' Hides FraSuper and shows only the password frame, with the serial in LBLID
                    ' and contact text in TextBox1.
                    .FraSuper.Visible = False
                    .FraPwd.Enabled = True
                    .FraPwd.Visible = True
                    .LBLID.Text = (userSerialNumber)
                    .TxtPwd.Text = ""
                    .TextBox1.Text = "プログラム名  " & My.Application.Info.AssemblyName & vbCrLf &
                                "(有)サンプル技研宛" & vbCrLf &
                                "パスワードをお問い合せください" & vbCrLf &
                                "電話：０１２－３４５－６７８９" & vbCrLf &
                                userName & "様  " & userSerialNumber
                End With
                ' Modal and owned by FrmNorvaNex, so the code below runs only after the dialog
                ' closes.
                Frm.ShowDialog(FrmNorvaNex)
                ' Any result other than OK saves the current settings through the Write operation
                ' and ends the process. After OK, the typed text replaces userPassword and is
                ' compared with the computed code on the next call.
                If Frm.DialogResult <> DialogResult.OK Then       'cancel    したらendにする
                    System.Windows.Forms.Application.DoEvents()
                    OpenInitFile(InitializationFileOperation.Write)
                    End
                End If
                System.Windows.Forms.Application.DoEvents()
                userPassword = Trim$(Frm.TxtPwd.Text)
            End Using


        End If
        ' Every path that returns reaches this line; the other paths end the process instead.
        CheckPassword = True
    End Function
    ''' <summary>
    ''' Builds the code from two numbers: the serial without its first two characters, read as hex
    ''' plus 3, and a period number that changes every 31 days after an offset taken from the
    ''' install date. Both numbers are reduced below 65536, and the last four decimal digits of
    ''' their product are returned. An id shorter than four characters or with a non-hex tail
    ''' returns 0.
    ''' </summary>
    Public Function CorrectPassword(ByVal id As String, ByRef setupdate As String) As Integer
        On Error GoTo Err_proc
        If Len(id) < 4 Then
            CorrectPassword = 0
            Exit Function
        End If
        ' Drops the first two characters (the "FS" prefix from CalcMyId) and parses the rest as
        ' hex. For example, "FS1A2B" gives &h1A2B = 6699, and adding 3 gives 6702.
        Dim hexstring As String = "&h" & Right(id, Len(id) - 2)
        If Not IsNumeric(hexstring) Then CorrectPassword = 0 : Exit Function
        Dim IntId As Long = CLng(hexstring) + 3

        ' Today's date with no time part, round-tripped through its string form.
        Dim toda As Date = CType(String.Format(Date.Today.ToString), DateTime)
        System.Windows.Forms.Application.DoEvents()
        Sosu(IntId)
        ' setupdate must parse as a date under the current culture; if it does not, the error
        ' handler returns the fallback.
        Dim sadat As Date = CType(setupdate, DateTime)
        Dim dakuten As Integer = CInt(sadat.ToOADate)
        ' The install day number modulo 31 is a per-install offset, so the 31-day periods start on
        ' a day that depends on the install date.
        dakuten = dakuten Mod 31
        Dim today As Integer = CInt(toda.ToOADate)
        ' For example, an install day of 45000 gives an offset of 45000 Mod 31 = 19. A today of
        ' 45100 then gives (45100 - 19) \ 31 = 1454.
        Dim toyatu As Integer = (today - dakuten) \ 31
        Sosu(toyatu)
        ' Keeping both factors below 65536 keeps their product below 2^32, well inside Long.
        If IntId >= 65536 Then IntId = IntId Mod 65536
        If toyatu >= 65536 Then toyatu = toyatu Mod 65536
        ' 6702 × 1454 = 9744708. Str$ gives " 9744708", Right$ keeps "4708", and the result is
        ' 4708. A product shorter than four digits keeps the leading space, which CInt ignores.
        CorrectPassword = CInt(Microsoft.VisualBasic.Right$(Str$(IntId * toyatu), 4))

        Exit Function
' Any error in the steps above shows its description and returns the fixed value 3139.
Err_proc:
        MsgBox(Err.Description)
        CorrectPassword = 3139
    End Function

    Public Function OpenInitFile(ByVal operation As Module2.InitializationFileOperation) As Boolean

        Dim filenumber As Integer, myvalue As String = ""
        Dim myfilename As String, ii As Integer, cksum As Long, mydata As String = ""
        On Error GoTo Lbl_Err
        OpenInitFile = False

        '       初期設定
        programStartTime = Today
        myfilename = My.Application.Info.AssemblyName
        myfilename = My.Application.Info.AssemblyName & ".INI"
        ' The file is always the assembly name plus ".INI" in the Documents folder.
        myfilename = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & myfilename

        Select Case operation
            Case InitializationFileOperation.Write
                ' Each value takes one line, and the order here must match the Read branch
                ' exactly, because Read matches values by position only. Str$ adds a leading space
                ' to non-negative numbers; Read parses those lines with Val or CInt, and both
                ' ignore the space.
                filenumber = FreeFile()
                FileOpen(filenumber, myfilename, OpenMode.Output)
                PrintLine(filenumber, CStr(processLowerNumberedDirection))
                PrintLine(filenumber, CStr(processPlanVerticalDirection))
                PrintLine(filenumber, CStr(processPlanHorizontalDirection))
                PrintLine(filenumber, CStr(processDrawingType))
                PrintLine(filenumber, CStr(processPieceHole))
                Print(filenumber, Str$(processClearance) & vbCrLf)
                Print(filenumber, Str$(process2HoleClearance) & vbCrLf)
                Print(filenumber, process2HolePitch & vbCrLf)
                Print(filenumber, processAnataka & vbCrLf)
                Print(filenumber, processAnataka2 & vbCrLf)
                ' A constant "0" fills this position; Read reads this line and discards it.
                PrintLine(filenumber, "0")
                Print(filenumber, Str$(processMinLength) & vbCrLf)
                PrintLine(filenumber, CStr(processBackPlatePosition))
                Print(filenumber, processThickness & vbCrLf)
                ' ProcessPlateThickness is written through its string form and read back with
                ' SetFromFileLine, so those two forms must agree.
                Print(filenumber, String.Format("{0}{1}", ProcessPlateThickness, vbCrLf))

                Print(filenumber, Str$(processUndetFSColor) & vbCrLf)
                ' Boolean options are written through SafeConvert.CStrAsInt and read back with
                ' SafeConvert.CBoolAsIntOrDefault, each with its own default.
                PrintLine(filenumber, SafeConvert.CStrAsInt(processIncludeOnlyPieceColor))
                PrintLine(filenumber, SafeConvert.CStrAsInt(processUseDualPieceClearance))
                PrintLine(filenumber, CStr(processDualPieceClearance))
                PrintLine(filenumber, SafeConvert.CStrAsInt(processWinClear))

                Print(filenumber, $"{ProcessAngleThickness}{vbCrLf}")
                Print(filenumber, processProject & vbCrLf)
                Print(filenumber, processStreetName & vbCrLf)
                Print(filenumber, processLimitDate & vbCrLf)
                Print(filenumber, processPaint & vbCrLf)
                Print(filenumber, CStr(userName) & vbCrLf)
                Print(filenumber, CStr(installDate) & vbCrLf)
                Print(filenumber, CStr(userSerialNumber) & vbCrLf)
                Print(filenumber, CStr(userPassword) & vbCrLf)
                Print(filenumber, Str$(undetColor) & vbCrLf)
                ' The count comes before the list so that Read knows how many of the following
                ' lines belong to processLLine.
                Print(filenumber, CStr(maxLLine) & vbCrLf)

                For ii = 0 To maxLLine - 1
                    Print(filenumber, (processLLine(ii) & vbCrLf))
                Next ii
                Print(filenumber, processLengthErr & vbCrLf)

                Print(filenumber, processHd & vbCrLf)

                PrintLine(filenumber, CStr(processMinJikuPieceLength))
                PrintLine(filenumber, CStr(processMaxJikuPieceLength))
                PrintLine(filenumber, SafeConvert.CStrAsInt(processIncludeOtherLayers))


                Print(filenumber, Str$(autoCheck) & vbCrLf)


                Print(filenumber, processShutterTB & vbCrLf)
                Print(filenumber, processShutterRL & vbCrLf)
                Print(filenumber, processMagusaTB & vbCrLf)
                Print(filenumber, processMagusaRL & vbCrLf)

                PrintLine(filenumber, SafeConvert.CStrAsInt(processIsWindowSingleHole))
                PrintLine(filenumber, SafeConvert.CStrAsInt(processIsPieceReversed))
                Print(filenumber, Str$(processAibanAdjust) & vbCrLf)
                Print(filenumber, Str$(processGetWindowColor) & vbCrLf)
                Print(filenumber, Str$(processPieceNo) & vbCrLf)

                PrintLine(filenumber, SafeConvert.CStrAsInt(processIs2cwAnglePiece))
                Print(filenumber, Str$(processMinDBLength) & vbCrLf)


                Print(filenumber, Str$(printerFontSize(0)) & vbCrLf)
                Print(filenumber, Str$(printerFontSize(1)) & vbCrLf)

                Print(filenumber, Str$(mdFontSize1) & vbCrLf)
                Print(filenumber, Str$(mdFontSize2) & vbCrLf)
                Print(filenumber, Str$(mdFontSize3) & vbCrLf)


                Print(filenumber, printerFontName & vbCrLf)

                Print(filenumber, ncPath & vbCrLf)
                Print(filenumber, workPath & vbCrLf)
                Print(filenumber, projectPath & vbCrLf)
                Print(filenumber, Str$(fsWindowLeft) & vbCrLf)
                Print(filenumber, Str$(fsWindowTop) & vbCrLf)
                Print(filenumber, Str$(fsWindowRight) & vbCrLf)
                Print(filenumber, Str$(fsWindowBottom) & vbCrLf)

                Print(filenumber, Str$(gdsWindowLeft) & vbCrLf)
                Print(filenumber, Str$(gdsWindowTop) & vbCrLf)
                Print(filenumber, Str$(gdsWindowRight) & vbCrLf)
                Print(filenumber, Str$(gdsWindowBottom) & vbCrLf)

                Print(filenumber, CStr(computerName) & vbCrLf)

                ' The checksum is the sum of the Asc codes of userName and computerName. For
                ' example, "AB" and "C" give 65 + 66 + 67 = 198. Read subtracts the same codes and
                ' needs exactly zero, so changing either value in the file without this line
                ' invalidates it.
                cksum = 0
                For ii = 1 To Len(userName)
                    cksum = cksum + Asc(Mid$(userName, ii, 1))
                Next

                For ii = 1 To Len(computerName)
                    cksum = cksum + Asc(Mid$(computerName, ii, 1))
                Next

                Print(filenumber, Str$(cksum) & vbCrLf)

                PrintLine(filenumber, SafeConvert.CStrAsInt(processEnableThroughHole))
                Print(filenumber, Str$(processSlantAngle) & vbCrLf)
                PrintLine(filenumber, SafeConvert.CStrAsInt(processOnlyConvertSolidLines))
                Print(filenumber, Str$(processUraPiece) & vbCrLf)
                Print(filenumber, Str$(processPieceNet) & vbCrLf)

                FileClose(filenumber)
                ' Marked read-only after closing. Output mode cannot open a read-only file, so a
                ' later Write in the same run depends on Read having cleared this attribute first.
                SetAttr(myfilename, FileAttribute.ReadOnly)

            Case InitializationFileOperation.Read

                ' If the file is missing, the function shows a message and returns False, the
                ' value set at the start.
                If (Dir(myfilename)) = "" Then
                    MsgBox("初期設定ファイルが見つかりません。")
                    Exit Function
                End If

                ' Every non-zero attribute combination is reset to Normal; zero means the file has
                ' no attributes.
                If GetAttr(myfilename) = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                ElseIf (GetAttr(myfilename) = FileAttribute.ReadOnly) Then
                    SetAttr(myfilename, FileAttribute.Normal)
                Else
                    SetAttr(myfilename, FileAttribute.Normal)
                End If


                filenumber = FreeFile()
                ' Values are read back in Write's order. A missing line raises end-of-file, and
                ' text that CInt or CDbl cannot convert raises an error; both go to Lbl_Err and
                ' return False. Fields read through Val become 0 on bad text, and fields read
                ' through SafeConvert take their defaults.
                FileOpen(filenumber, myfilename, OpenMode.Input)
                myvalue = LineInput(filenumber)
                processLowerNumberedDirection = CInt(myvalue)
                myvalue = LineInput(filenumber)
                processPlanVerticalDirection = CInt(myvalue)
                myvalue = LineInput(filenumber)
                processPlanHorizontalDirection = CInt(myvalue)
                myvalue = LineInput(filenumber)
                processDrawingType = CInt(myvalue)
                myvalue = LineInput(filenumber)
                processPieceHole = CInt(myvalue)

                myvalue = LineInput(filenumber)
                processClearance = CDbl(myvalue)
                myvalue = LineInput(filenumber)
                process2HoleClearance = CDbl(myvalue)
                process2HolePitch = (LineInput(filenumber))
                processAnataka = (LineInput(filenumber))
                processAnataka2 = (LineInput(filenumber))

                ' Skips the placeholder "0" line.
                LineInput(filenumber)
                myvalue = LineInput(filenumber)
                processMinLength = CInt(Val(myvalue))
                myvalue = LineInput(filenumber)
                processBackPlatePosition = CInt(myvalue)
                processThickness = (LineInput(filenumber))

                myvalue = LineInput(filenumber)
                ProcessPlateThickness.SetFromFileLine(myvalue)


                myvalue = LineInput(filenumber)
                processUndetFSColor = CInt(Val(myvalue))

                myvalue = LineInput(filenumber)
                processIncludeOnlyPieceColor = SafeConvert.CBoolAsIntOrDefault(myvalue, False)

                myvalue = LineInput(filenumber)
                processUseDualPieceClearance = SafeConvert.CBoolAsIntOrDefault(myvalue, True)

                myvalue = LineInput(filenumber)
                processDualPieceClearance = SafeConvert.CDblOrDefault(myvalue, DefaultDualPieceClearance)

                myvalue = LineInput(filenumber)
                processWinClear = SafeConvert.CBoolAsIntOrDefault(myvalue, False)

                myvalue = LineInput(filenumber)
                ProcessAngleThickness.SetFromFileLine(myvalue)


                processProject = LineInput(filenumber)
                processStreetName = LineInput(filenumber)
                processLimitDate = LineInput(filenumber)
                processPaint = LineInput(filenumber)
                userName = LineInput(filenumber)
                myvalue = LineInput(filenumber)
                ' installDate stays a string; CorrectPassword and CalcMyId parse it later, so it
                ' must stay parseable as a date.
                installDate = myvalue
                userSerialNumber = LineInput(filenumber)
                userPassword = LineInput(filenumber)
                myvalue = LineInput(filenumber)
                undetColor = CInt(Val(myvalue))

                myvalue = LineInput(filenumber)
                maxLLine = CInt(myvalue)

                ' Reads exactly maxLLine entries; processLLine must have room for that many.
                For ii = 0 To maxLLine - 1
                    processLLine(ii) = (LineInput(filenumber))
                Next ii
                processLengthErr = LineInput(filenumber)
                processHd = (LineInput(filenumber))

                processMinJikuPieceLength = SafeConvert.CDblOrDefault(LineInput(filenumber), DefaultMinJikuPieceLength)
                processMaxJikuPieceLength = SafeConvert.CDblOrDefault(LineInput(filenumber), DefaultMaxJikuPieceLength)
                myvalue = LineInput(filenumber)
                processIncludeOtherLayers = SafeConvert.CBoolAsIntOrDefault(myvalue, False)

                myvalue = LineInput(filenumber)
                autoCheck = CInt(Val(myvalue))

                processShutterTB = LineInput(filenumber)
                processShutterRL = LineInput(filenumber)
                processMagusaTB = LineInput(filenumber)
                processMagusaRL = LineInput(filenumber)

                myvalue = LineInput(filenumber)
                processIsWindowSingleHole = SafeConvert.CBoolAsIntOrDefault(myvalue, True)

                myvalue = LineInput(filenumber)
                processIsPieceReversed = SafeConvert.CBoolAsIntOrDefault(myvalue, False)

                myvalue = LineInput(filenumber)
                processAibanAdjust = CInt(Val(myvalue))
                myvalue = LineInput(filenumber)
                processGetWindowColor = CInt(Val(myvalue))

                myvalue = LineInput(filenumber)
                processPieceNo = CInt(Val(myvalue))

                myvalue = LineInput(filenumber)
                processIs2cwAnglePiece = SafeConvert.CBoolAsIntOrDefault(myvalue, False)
                myvalue = LineInput(filenumber)
                processMinDBLength = CInt(myvalue)

                myvalue = LineInput(filenumber)
                printerFontSize(0) = CSng(Val(myvalue))
                myvalue = LineInput(filenumber)
                printerFontSize(1) = CSng(Val(myvalue))
                myvalue = LineInput(filenumber)
                mdFontSize1 = CSng(Val(myvalue))
                myvalue = LineInput(filenumber)
                mdFontSize2 = CSng(Val(myvalue))
                myvalue = LineInput(filenumber)
                mdFontSize3 = CSng(Val(myvalue))

                printerFontName = (LineInput(filenumber))

                ncPath = (LineInput(filenumber))
                workPath = (LineInput(filenumber))
                projectPath = (LineInput(filenumber))
                myvalue = LineInput(filenumber)
                fsWindowLeft = CInt(myvalue)
                myvalue = LineInput(filenumber)
                fsWindowTop = CInt(myvalue)
                myvalue = LineInput(filenumber)
                fsWindowRight = CInt(myvalue)
                myvalue = LineInput(filenumber)
                fsWindowBottom = CInt(myvalue)

                myvalue = LineInput(filenumber)
                gdsWindowLeft = CInt(myvalue)
                myvalue = LineInput(filenumber)
                gdsWindowTop = CInt(myvalue)
                myvalue = LineInput(filenumber)
                gdsWindowRight = CInt(myvalue)
                myvalue = LineInput(filenumber)
                gdsWindowBottom = CInt(myvalue)
                myvalue = LineInput(filenumber)

                ' computerName comes from the file, not from the current host, so the checksum
                ' test checks that the file is consistent, not which machine is running.
                computerName = myvalue
                myvalue = LineInput(filenumber)
                cksum = CLng(Val(myvalue))
                myvalue = LineInput(filenumber)
                processEnableThroughHole = SafeConvert.CBoolAsIntOrDefault(myvalue, False)
                myvalue = LineInput(filenumber)
                processSlantAngle = CInt(Val(myvalue))

                myvalue = LineInput(filenumber)
                processOnlyConvertSolidLines = SafeConvert.CBoolAsIntOrDefault(myvalue, True)
                myvalue = LineInput(filenumber)
                processUraPiece = CInt(Val(myvalue))

                myvalue = LineInput(filenumber)
                ' The value goes through Val and CStr, so "24" stays "24" and non-numeric text
                ' becomes "0".
                processPieceNet = CStr(Val(myvalue))


                FileClose(filenumber)

                ' An empty printer font name rejects the file with a message and a False result
                ' before any registration checks.
                If Trim$(printerFontName) = "" Or Not IsNumeric(printerFontSize(0)) Or Not IsNumeric(printerFontSize(1)) Then
                    MsgBox("以前のプリンターの設定が間違っています。")
                    Return False
                End If
                ' Reverses the Write checksum. With "AB" and "C", the stored 198 minus 65, 66 and
                ' 67 gives 0; any other remainder means the name, the computer name or the
                ' checksum line was altered.
                For ii = 1 To Len(userName)
                    cksum = cksum - Asc(Mid$(userName, ii, 1))
                Next

                For ii = 1 To Len(computerName)
                    cksum = cksum - Asc(Mid$(computerName, ii, 1))
                Next
                If cksum <> 0 Then
                    MsgBox("プログラムのインストールが間違っています。")
                    Return False
                End If
                ' A blank name, or one containing the full-width question mark U+FF1F, forces
                ' registration. The prompt's default text contains that mark, so accepting the
                ' default unchanged is rejected.
                If String.IsNullOrEmpty(userName) Or InStr(userName, ChrW(&HFF1F)) > 0 Then
                    Do
                        userName = InputBox("貴社名を入力してください", "お客様名の登録", "(株)？鉄工所")
                        ' Yes accepts only a valid name, and an invalid one prompts again. No
                        ' prompts again, and Cancel returns False.
                        Select Case MsgBox("登録会社名は、" & userName & "でよろしいですか？", MsgBoxStyle.YesNoCancel, "お客様名の登録")
                            Case MsgBoxResult.Yes
                                If String.IsNullOrEmpty(userName) Or InStr(userName, ChrW(&HFF1F)) > 0 Then
                                    MsgBox("入力された名前が正しくありません")
                                    Continue Do
                                End If
                                Exit Do
                            Case MsgBoxResult.No
                            Case MsgBoxResult.Cancel
                                MsgBox("申し訳有りませんが、プログラムの開始からやり直してください。")
                                Return False
                            Case Else
                                Throw New InvalidOperationException
                        End Select
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    myvalue = installDate
                    ' A newly registered name gets a serial computed from it and the existing
                    ' install date.
                    userSerialNumber = CalcMyId(userName, myvalue, mydata)
                    If String.IsNullOrEmpty(userSerialNumber) Then
                        MsgBox("ユーザーIDが計算できません。")
                        Return False
                    End If
                Else 'userNameが入っている場合。
                    myvalue = installDate
                    ' When a name already exists, the serial rebuilt from it must equal the stored
                    ' one; otherwise the process ends at once without saving.
                    If CalcMyId(userName, myvalue, mydata) <> userSerialNumber Then
                        MsgBox("プログラムのインストールが間違っています。")
                        End
                    End If
                End If
            ' Create only assigns values in memory; nothing reaches the file until a Write call.
            Case InitializationFileOperation.Create
                processLowerNumberedDirection = Module1.ElevationHorizontalDirection.Leftward
                processPlanVerticalDirection = Module1.PlanVerticalDirection.Upward
                processPlanHorizontalDirection = Module1.PlanHorizontalDirection.Leftward
                processDrawingType = Module1.DrawingType.Elevation
                processPieceHole = Module1.HoleType.OneHole
                processClearance = 5
                process2HoleClearance = 10
                process2HolePitch = CStr(50)
                processAnataka = CStr(25)
                processAnataka2 = CStr(20)

                processMinLength = 500
                processBackPlatePosition = Module1.BackPlatePosition.Inside
                processThickness = CStr(3)
                processUseDualPieceClearance = True
                processDualPieceClearance = DefaultDualPieceClearance
                processWinClear = True

                processProject = ""
                processStreetName = ""
                processLimitDate = DateString()
                processPaint = "赤さび"


                ' maxLLine must equal the number of entries assigned below; Write saves exactly
                ' that many.
                maxLLine = 12
                processLLine(0) = " 30_縦_C-60x30x10x2.3"
                processLLine(1) = " 45_縦_C-75x45x15x2.3"
                processLLine(2) = " 50_縦_C-100x50x20x2.3"
                processLLine(3) = " 60_縦_C-120x60x20x2.3"
                processLLine(4) = " 65_縦_C-150x65x20x3.2"
                processLLine(5) = " 75_縦_C-150x75x20x3.2"
                processLLine(6) = " 96_縦_2CW-75x96x2.3"

                processLLine(7) = "100_縦_K-100x100x2.3"
                processLLine(8) = "100_縦_2CB-100x100x2.3"
                processLLine(9) = "106_縦_2CW-100x106x2.3"
                processLLine(10) = "120_縦_2CB-120x120x2.3"
                processLLine(11) = "126_縦_2CW-120x126x2.3"

                processLengthErr = CStr(20)
                processHd = CStr(15)
                processMinJikuPieceLength = DefaultMinJikuPieceLength
                processMaxJikuPieceLength = DefaultMaxJikuPieceLength
                processIncludeOtherLayers = False

                autoCheck = 0

                processShutterTB = CStr(200)
                processShutterRL = CStr(500)
                processMagusaTB = CStr(200)
                processMagusaRL = CStr(300)
                undetColor = False
                processUndetFSColor = -1
                processIncludeOnlyPieceColor = False

                processIsWindowSingleHole = True
                processIsPieceReversed = False
                processAibanAdjust = -1
                processGetWindowColor = -1
                processPieceNo = 0
                processIs2cwAnglePiece = False
                processMinDBLength = 101


                ' A new install date, plus a fixed serial and password, are assigned here. The
                ' stored password therefore fails the check until a code is entered.
                installDate = CStr(Now)
                userSerialNumber = CStr("303-1980875")
                userPassword = CStr("****")


                printerFontSize(0) = 12
                printerFontSize(1) = 12
                mdFontSize1 = FontSettings.Default.Size1
                mdFontSize2 = FontSettings.Default.Size2
                mdFontSize3 = FontSettings.Default.Size3
                printerFontName = FontSettings.Default.Name

                ncPath = "\"
                workPath = "\"
                projectPath = "\"

                fsWindowLeft = 0
                fsWindowTop = 0
                fsWindowRight = 500
                fsWindowBottom = 500

                gdsWindowLeft = 100
                gdsWindowTop = 100
                ' The second window is inset 100 pixels from each edge of the primary screen.
                gdsWindowRight = Screen.PrimaryScreen.Bounds.Width - 100
                gdsWindowBottom = Screen.PrimaryScreen.Bounds.Height - 100

                ' The host name becomes computerName, which Write includes in the checksum.
                computerName = Net.Dns.GetHostName()
                processEnableThroughHole = False
                processSlantAngle = 3
                processOnlyConvertSolidLines = True
                processUraPiece = -1
                processPieceNet = "24"

            Case Else
                Throw New InvalidOperationException
        End Select

        OpenInitFile = True
        Exit Function
Lbl_Err:
        MsgBox(Err.Description)
        ' On any error, the function shows its description, closes the file number and returns
        ' False.
        FileClose(filenumber)
        OpenInitFile = False
    End Function


    ''' <summary>
    ''' Runs trial division on the absolute value of the argument, starting at 2. Each divisor that
    ''' divides evenly is removed, and otherwise the divisor increases, until the remaining value is
    ''' no larger than the divisor squared. For example, 12 goes to 6, then 3, and then stops
    ''' because 3 &lt;= 4. The argument is passed by value and nothing is returned.
    ''' </summary>
    Public Sub Sosu(ByVal chechsum As Long)
        Dim jj As Long
        Dim ss As Long
        jj = 2
        ss = Math.Abs(chechsum)
        While True
            If ss Mod jj = 0 Then
                ss = ss \ jj
            Else
                If ss <= jj * jj Then Exit While
                jj = jj + 1
            End If
        End While
    End Sub
    ''' <summary>
    ''' Builds the serial as "FS" plus hex of (sum of UTF-16 codes of the name) × 65536 + (install
    ''' date's OLE Automation value) × 65536. The fraction of the date is included, so the time of
    ''' day counts. For example, name "A" (65) and date value 45000.5 give 65536 × 45065 + 32768 =
    ''' 0xB0098000, so the result is "FSB0098000". PinNo receives the same string, and an empty name
    ''' or any error returns "error".
    ''' </summary>
    Public Function CalcMyId(ByVal customername As String, ByVal wn As String, ByRef PinNo As String) As String
        On Error GoTo Lbl_Err
        If String.IsNullOrEmpty(customername) Then
            Return "error"
        End If

        Dim chechsum As Long
        Dim i As Integer
        chechsum = 0
        If Len(customername) > 0 Then
            For i = 1 To Len(customername)
                chechsum = chechsum + AscW(Mid(customername, i, 1))
            Next
        End If

        Dim wndate As Date, oadt As Double
        wndate = CType(wn, DateTime)
        oadt = wndate.ToOADate() * 65536
        chechsum = CLng(chechsum * 65536 + oadt)
        PinNo = "FS" & Hex(chechsum)
        Return "FS" & Hex(chechsum)
Lbl_Err:
        Return "error"
    End Function
    ''' <summary>
    ''' Reverses CalcMyId. It parses the hex after the first two characters, subtracts the name's
    ''' code sum × 65536, divides by 65536, and writes the resulting date text into wn. An empty
    ''' name or a non-hex tail shows a message and leaves wn unchanged.
    ''' </summary>
    Public Function CalcInstallDate(ByVal customername As String, ByRef wn As String, ByVal PinNo As String) As Integer
        On Error GoTo Lbl_Err
        If String.IsNullOrEmpty(customername) Then
            CalcInstallDate = 0
            MsgBox("日付が計算できません :値" & customername)
            Exit Function
        End If

        If Not IsNumeric("&h" & Trim$(Right(PinNo, Len(PinNo) - 2))) Then
            CalcInstallDate = 0
            MsgBox("日付が計算できません :値" & Trim$(Right(PinNo, Len(PinNo) - 2)))
            Exit Function
        End If
        Dim oadt As Long
        oadt = CLng("&h" & Trim$(Right(PinNo, Len(PinNo) - 2)))
        Dim chechsum As Long
        Dim i As Integer
        chechsum = 0
        If Len(customername) > 0 Then
            For i = 1 To Len(customername)
                chechsum = chechsum + AscW(Mid(customername, i, 1))
            Next
        End If
        Dim wndate As Date
        ' For name "A" and a decoded value of 2953412608, (2953412608 - 65 × 65536) / 65536 =
        ' 45000.5, which is noon on that day.
        wndate = wndate.FromOADate((oadt - chechsum * 65536) / 65536)
        wn = CStr(wndate)

        Exit Function
' On error, the function shows the message and sets wn to the current time.
Lbl_Err:
        MsgBox(Err.Description)
        wn = CStr(Now)
        CalcInstallDate = 0
        Exit Function
    End Function

End Module
