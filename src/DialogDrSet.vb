''' <summary>
''' Loads a comma-separated repeater list into csvRecords as one flat list of fields and shows it as
''' a tree with four levels: the file name, then field 1, field 3 and field 2 of each row. Selecting
''' a field-2 node copies that row's fields into FormMain's controls and option strings.
''' DialogDrSet_Load first copies the stored path from FormMain. DialogDrSet_Activated runs the
''' first load, asking for a file only when no path is stored, and the browse button reloads on
''' demand; both loads run the same parse and tree-building steps. OK_Button_Click and a
''' double-click on the tree share one lookup, which finds the row by its position in csvRecords and
''' picks what to copy from FormMain.IntSelectDrMode. Every position assumes rows of exactly 17
''' fields, and the tree is built from the second row on.
''' </summary>
Public Class DialogDrSet
    ''' <summary>
    ''' Holds every field of every row in file order, with row boundaries dropped. When every row
    ''' has 17 fields, field f of row r sits at 17 × r + f, so row 1's field 2 is at 19. Each load
    ''' refills it, and both selection handlers index into it.
    ''' </summary>
    Public csvRecords As New List(Of String)
    '====================================================================
    Private Sub PvRepeaterListOpen()
        'For First See
        'Repeater List Open
        Dim ofd = New OpenFileDialog()
        ' The prompt appears only when no path was stored and the tree is empty; otherwise the
        ' path already in the text box is loaded. If the prompt is cancelled the path stays empty,
        ' the parser below throws, the empty Catch swallows it, and DialogDrSet_Activated then
        ' closes the dialog.
        If TextBoxFilePathRepeaterList.Text = "" And TreeViewDrList.Nodes.Count = 0 Then
            ofd.Filter = "CSVファイル(*.csv;*.CSV)|*.csv;*.CSV"
            ofd.Title = "Please Open Repeaters List..."

            If ofd.ShowDialog() = DialogResult.OK Then
                TextBoxFilePathRepeaterList.Text = ofd.FileName
                ' The chosen path is also saved in FormMain, so the next DialogDrSet_Load puts it
                ' back into the text box and no prompt appears.
                FormMain.StrOptionDvRepeaterFilePath = TextBoxFilePathRepeaterList.Text
            End If
        End If
        ' The tree is cleared before the file is opened, so a path that fails to open leaves an
        ' empty tree. csvRecords keeps whatever an earlier load put in it, because it is cleared
        ' only after the file opens.
        TreeViewDrList.Nodes.Clear()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '----------- Second Repeater List Open

        Dim RepeaterListfileName As String, RepeaterListfilePath As String = TextBoxFilePathRepeaterList.Text, idx As Integer
        ' The root node's label is the text after the last backslash, so lists\rep.csv gives
        ' rep.csv. A path with no backslash, including an empty one, gives an empty label.
        RepeaterListfileName = ""

        'string型オブジェクトの最後の'\'の位置を調べる。    
        idx = RepeaterListfilePath.LastIndexOf("\")

        '見つかった場合は、その場所から後の文字をすべて取得する。（String"\"の先頭にちならないように）    
        If idx >= 0 Then
            RepeaterListfileName = RepeaterListfilePath.Substring(idx + 1)
        End If

        ' Any failure from here on, such as a missing file or an index past the end of the list,
        ' is swallowed with no message, unlike the browse button's load.
        Try
            'ファイルをオープン 
            Using parser As New FileIO.TextFieldParser(RepeaterListfilePath, System.Text.Encoding.GetEncoding(932))

                '読み込み方法をデリミタつきに設定
                parser.TextFieldType = FileIO.FieldType.Delimited

                'デリミタに,を設定
                parser.Delimiters = New String() {","}
                'フィールドが「"」で囲まれていない場合は、
                'フィールドの前後にあるスペースは取り除かれる
                parser.HasFieldsEnclosedInQuotes = True
                ' Trimming removes only leading and trailing spaces, so a call-sign field such as
                ' "ABCDE  G" keeps its inner spaces. The Like patterns in the selection handlers
                ' depend on those spaces.
                parser.TrimWhiteSpace = True
                'すべて読み込む
                TreeViewDrList.Nodes.Clear()
                ' Clearing here, after the file has opened, makes each load replace the records
                ' instead of adding to them.
                csvRecords.Clear()
                ' ReadFields returns one row at a time. Appending its fields one by one drops the
                ' row boundary, so from here on a row can only be found by counting 17 fields per
                ' row.
                While Not parser.EndOfData
                    Dim RepeaterListCsvFields As String() = parser.ReadFields()
                    For Each field As String In RepeaterListCsvFields
                        csvRecords.Add(field)
                    Next
                End While

                'TreeNodeの作成
                Dim root_CSVFile As New TreeNodeEx(RepeaterListfileName)
                ' Each of the three previous values starts as the text "Nothing", so the first
                ' comparison at each level counts as a change unless the field holds that same
                ' text. Only consecutive repeats are collapsed: field-1 values A, B, A give three
                ' region nodes.
                Dim strPrevRegion As String
                Dim strPrevService As String
                Dim strPrevRepeater As String
                strPrevRegion = "Nothing"
                strPrevService = "Nothing"
                strPrevRepeater = "Nothing"
                ' i1, i2 and i3 each grow by one on every pass, which turns the loops' step of 16
                ' into an effective stride of 17, one row. Each is set back to 0 only when its
                ' loop reaches the end of the list, so the next scan starts again from row 1.
                Dim i1 As Integer = 0
                Dim i2 As Integer = 0
                Dim i3 As Integer = 0

                root_CSVFile.SubFoldersAdded = True
                TreeViewDrList.Nodes.Add(root_CSVFile)

                ' Pass n reads (17 + 16n) + (n + 1) = 18 + 17n, which is field 1 of row n + 1.
                ' Pass 0 reads 18 and pass 1 reads 35, so row 0 is never read here.
                For j As Integer = 17 To csvRecords.Count - 1 Step 16
                    i1 = i1 + 1
                    ' j + i1 grows by 17 per pass while the For limit only allows for 16. This
                    ' check, not the limit, is what ends the scan before a read past the last
                    ' field.
                    If j + i1 >= csvRecords.Count Then
                        i1 = 0
                        Exit For
                    End If
                    ' Each new field-1 value opens a region node and then rescans the whole list
                    ' for its field-3 values. The work therefore grows with the number of regions
                    ' times the number of rows.
                    If csvRecords(j + i1) <> strPrevRegion Then
                        Dim r_csvRegionFolder As New TreeNodeEx(csvRecords(j + i1))
                        r_csvRegionFolder.SubFoldersAdded = True
                        root_CSVFile.Nodes.Add(r_csvRegionFolder)
                        strPrevRegion = csvRecords(j + i1)
                        ' Resetting the previous service lets a field-3 value already seen under
                        ' an earlier region get its own node under this one.
                        strPrevService = "Nothing"
                        ' Pass n reads (19 + 16n) + (n + 1) = 20 + 17n, which is field 3 of row n
                        ' + 1. Field 1 of that row is two places back.
                        For k As Integer = 19 To csvRecords.Count - 1 Step 16
                            i2 = i2 + 1
                            If k + i2 >= csvRecords.Count Then
                                i2 = 0
                                Exit For
                            End If
                            ' A row belongs here only if its field 1 equals the current region. Equal
                            ' consecutive field-3 values in the region give one node.
                            If csvRecords(k + i2) <> strPrevService And csvRecords(k + i2 - 2) = strPrevRegion Then
                                Dim r_csvServiceFolder As New TreeNodeEx(csvRecords(k + i2))
                                r_csvServiceFolder.SubFoldersAdded = True
                                r_csvRegionFolder.Nodes.Add(r_csvServiceFolder)
                                strPrevService = csvRecords(k + i2)
                                ' Pass n reads (18 + 16n) + (n + 1) = 19 + 17n, which is field 2 of
                                ' each row. Its field 1 is one place back, its field 3 one place ahead.
                                For l As Integer = 18 To csvRecords.Count - 1 Step 16
                                    i3 = i3 + 1
                                    If l + i3 >= csvRecords.Count Then
                                        i3 = 0
                                        Exit For
                                    End If
                                    ' A field-2 node is added only under the region and service named
                                    ' in the fields around it. Equal consecutive values give one node.
                                    If csvRecords(l + i3) <> strPrevRepeater And csvRecords(l + i3 + 1) = strPrevService And csvRecords(l + i3 - 1) = strPrevRegion Then
                                        Dim r_csvRepeaterFolder As New TreeNodeEx(csvRecords(l + i3))
                                        r_csvRepeaterFolder.SubFoldersAdded = True
                                        r_csvServiceFolder.Nodes.Add(r_csvRepeaterFolder)
                                        ' strPrevRepeater carries over between services and
                                        ' regions. The first field 2 of a new service is therefore
                                        ' compared with the last field 2 added anywhere before it.
                                        strPrevRepeater = csvRecords(l + i3)
                                    End If
                                Next l
                            End If
                        Next k
                    End If
                Next j
                ' The root was added above, so TopNode is the file node, and expanding it shows
                ' the region level while deeper levels stay collapsed.
                TreeViewDrList.TopNode.Expand()
                parser.Close()
            End Using
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' A node is applied only when its text ends in 430 or contains AP, or, in mode 3 only, ends in
    ''' 1200 or 12. Each position that equals the node text and is field 2 of a row then runs the
    ''' branch for FormMain.IntSelectDrMode. Any other node closes the dialog with OK and changes
    ''' nothing, except 1200/12 nodes in modes 4 and 5, which are refused.
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click


        ' With no node selected, SelectedNode is Nothing and reading its Text throws. The empty
        ' Catch then lets the dialog close with OK and no change.
        Try

            ' And binds tighter than Or, so the mode-3 test applies only to the 1200/12 pair. A
            ' node "X430" passes in any mode, "X1200" passes only in mode 3, and "X1200" in mode 4
            ' goes to the ElseIf below.
            If TreeViewDrList.SelectedNode.Text Like "*430" Or _
                TreeViewDrList.SelectedNode.Text Like "*AP*" Or _
                (TreeViewDrList.SelectedNode.Text Like "*1200" Or TreeViewDrList.SelectedNode.Text Like "*12") And _
                FormMain.IntSelectDrMode = 3 Then

                Dim idxRepeater As Integer
                ' idxRepeater starts at 0 and rises once per element, so it always holds
                ' strRepeater's position. The scan has no Exit For: when several rows share a
                ' field 2, each match runs its branch in turn, and FormMain keeps the values of
                ' the last one.
                For Each strRepeater As String In csvRecords
                    ' Only a field 2 (a repeater's name) equal to the node text counts as a match.
                    ' Offsets are taken from the matching position: +2 access call, +3 gateway
                    ' call, +4 frequency, +5 duplex, +6 offset.
                    If TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 2 Then
                        ' Mode 2 uses none of the row's fields and writes fixed UR text. Close
                        ' does not end the handler: the assignments after it and the rest of the
                        ' scan still run.
                        Me.Close()
                        FormMain.TextBoxDvUrCall.Text = "CQCQCQ"
                        FormMain.LabelDvUrCallName.Text = "Yamakake CQ"
                    ElseIf TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 3 Then
                        Me.Close()
                        ' The UR call first takes field 4 and is overwritten below by the gateway
                        ' form built from that same field. The name label gets field 2.
                        FormMain.TextBoxDvUrCall.Text = csvRecords(idxRepeater + 2)
                        FormMain.LabelDvUrCallName.Text = csvRecords(idxRepeater)

                        ' Finds the first position anywhere in csvRecords, in any column, whose
                        ' text equals FormMain's access-repeater label, and puts the value three
                        ' places after it into R2. When that position is a field 2, the value is
                        ' field 5 of its row. No match leaves R2 unchanged.
                        Dim r1 As String
                        Dim indx As Integer
                        For Each r1 In csvRecords
                            If FormMain.LabelDvAccessRepeaterName.Text = csvRecords(indx) Then
                                FormMain.TextBoxDvGatewayR2.Text = csvRecords(indx + 3)
                                Exit For
                            End If
                            indx = indx + 1
                        Next

                        ' Builds "/" plus a reduced form of field 4. With "?????? ?" every
                        ' non-space character is kept; with "?????  ?" spaces are kept only up to
                        ' and including the first one. "ABCDEF G" gives "/ABCDEFG". "ABCDE  G"
                        ' fits both patterns, because ? also matches a space, so it gives A to E,
                        ' one space and G: "/ABCDE G". A field fitting neither pattern yields just
                        ' "/".
                        FormMain.StrDvGatewayRepeaterCall = ""
                        Dim SpaceFlag As Boolean
                        For Each c As Char In csvRecords(idxRepeater + 2)
                            If (csvRecords(idxRepeater + 2) Like "?????? ?" And c <> " ") Or (csvRecords(idxRepeater + 2) Like "?????  ?" And SpaceFlag = False) Then
                                FormMain.StrDvGatewayRepeaterCall = FormMain.StrDvGatewayRepeaterCall + (c)
                                If c = " " Then
                                    SpaceFlag = True
                                End If
                            End If
                        Next
                        FormMain.StrDvGatewayRepeaterCall = "/" & FormMain.StrDvGatewayRepeaterCall
                        ' The result replaces the UR text set above and is also kept in
                        ' FormMain.StrDvGatewayRepeaterCall.
                        FormMain.TextBoxDvUrCall.Text = FormMain.StrDvGatewayRepeaterCall

                    ElseIf TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 4 Then
                        Me.Close()
                        ' Mode 4 applies the row as it stands. The node text becomes the
                        ' access-repeater name, field 6 goes unchanged into both the numeric
                        ' frequency and its label, and SetDup is called after the options are
                        ' stored.
                        FormMain.LabelDvAccessRepeaterName.Text = TreeViewDrList.SelectedNode.Text
                        ' When UR is CQCQCQ, R2 is cleared; otherwise R2 gets field 5 of the row.
                        If FormMain.TextBoxDvUrCall.Text = "CQCQCQ" Then
                            FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                            FormMain.TextBoxDvGatewayR2.Text = ""
                            ' Assigning the field text to Value converts it to a number. Text that
                            ' does not convert, or lies outside the control's range, throws; the
                            ' rest of the branch is skipped and the dialog still closes with OK.
                            FormMain.NumericUpDownFreq.Value = csvRecords(idxRepeater + 4)
                            FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                            FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                            FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                            FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                            FormMain.SetDup()
                        Else
                            ' This path leaves StrOptionDvRepeaterOffset as it was, while the
                            ' double-click version of this branch stores field 8 there.
                            FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                            FormMain.TextBoxDvGatewayR2.Text = csvRecords(idxRepeater + 3)
                            FormMain.NumericUpDownFreq.Value = csvRecords(idxRepeater + 4)
                            FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                            FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                            FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                            FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                            FormMain.SetDup()
                        End If
                    ElseIf TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 5 Then
                        Me.Close()
                        FormMain.LabelDvAccessRepeaterName.Text = TreeViewDrList.SelectedNode.Text
                        ' The two patterns need P and R respectively as the second character, so
                        ' at most one can match and Xor acts as Or here. With UR at CQCQCQ and a
                        ' matching field 4, the row is applied with R2 cleared; every other case
                        ' falls to the Else below.
                        If FormMain.TextBoxDvUrCall.Text = "CQCQCQ" And _
                            (csvRecords(idxRepeater + 2) Like "JP?Y?? ?" Xor csvRecords(idxRepeater + 2) Like "JR???  ?") Then

                            If csvRecords(idxRepeater + 2) Like "JP?Y?? ?" Xor csvRecords(idxRepeater + 2) Like "JR???  ?" Then

                                FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                                FormMain.TextBoxDvGatewayR2.Text = ""
                                ' A 5-character frequency gets a trailing 0, so "123.4" becomes
                                ' "123.40", and a 6-character one is used as is. Any other length
                                ' leaves both the label and the numeric value as they were, while
                                ' the options below are still stored.
                                If Len(csvRecords(idxRepeater + 4)) = 5 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0) & "0"
                                    ' The numeric value is read back from the label text just set,
                                    ' so the padded form is the one that gets converted.
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                ElseIf Len(csvRecords(idxRepeater + 4)) = 6 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                End If
                                ' Only "5" and "0" change the offset radio buttons. Any other
                                ' field-8 value leaves them as they were, but it is still stored
                                ' as StrOptionDvRepeaterOffset.
                                Select Case csvRecords(idxRepeater + 6)
                                    Case "5"
                                        FormMain.RadioButtonOffset5M.Checked = True
                                    Case "0"
                                        FormMain.RadioButtonOffsetZero.Checked = True
                                End Select
                                FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                                FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                                FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                                FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                                FormMain.SetDup()
                            End If
                        Else
                            ' Reached when UR is not CQCQCQ or when field 4 fits neither pattern.
                            ' A matching field 4 applies the row with R2 set to field 5.
                            If csvRecords(idxRepeater + 2) Like "JP?Y?? ?" Xor csvRecords(idxRepeater + 2) Like "JR???  ?" Then
                                FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                                FormMain.TextBoxDvGatewayR2.Text = csvRecords(idxRepeater + 3)
                                If Len(csvRecords(idxRepeater + 4)) = 5 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0) & "0"
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                ElseIf Len(csvRecords(idxRepeater + 4)) = 6 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                End If
                                Select Case csvRecords(idxRepeater + 6)
                                    Case "5"
                                        FormMain.RadioButtonOffset5M.Checked = True
                                    Case "0"
                                        FormMain.RadioButtonOffsetZero.Checked = True
                                End Select
                                FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                                FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                                FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                                FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                                FormMain.SetDup()
                            ElseIf TreeViewDrList.SelectedNode.Text Like "*AP*" Then
                                FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                                FormMain.TextBoxDvGatewayR2.Text = csvRecords(idxRepeater + 3)
                                If Len(csvRecords(idxRepeater + 4)) = 5 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0) & "0"
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                ElseIf Len(csvRecords(idxRepeater + 4)) = 6 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                End If
                                Select Case csvRecords(idxRepeater + 6)
                                    Case "5"
                                        FormMain.RadioButtonOffset5M.Checked = True
                                    Case "0"
                                        FormMain.RadioButtonOffsetZero.Checked = True
                                End Select
                                FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                                FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                                FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                                FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                                FormMain.SetDup()
                            End If
                        End If
                    End If
                    ' Incremented on every element, matched or not, so it stays equal to
                    ' strRepeater's position.
                    idxRepeater = idxRepeater + 1
                Next
            ElseIf (TreeViewDrList.SelectedNode.Text Like "*1200" Or TreeViewDrList.SelectedNode.Text Like "*12") And _
                    (FormMain.IntSelectDrMode = 4 Or _
                    FormMain.IntSelectDrMode = 5) Then
                MsgBox("Select 430MHzRepeater.", MsgBoxStyle.Critical, "Can't select the Repeater...")
                ' The dialog stays open so that another repeater can be picked.
                Exit Sub
            End If
        Catch
        End Try

        ' Runs on every other path, including after a swallowed exception, so the caller gets OK.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets Cancel as the result. The loaded list, and any path already saved to FormMain during
    ''' loading, stay as they are.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '=========================================================================================================

    Private Sub ButtonFilePathRepeaterListOpen_Click(sender As System.Object, e As System.EventArgs) Handles ButtonFilePathRepeaterListOpen.Click
        'For First See
        'Repeater List Open

        Dim openFileDialog1 = New OpenFileDialog()
        ' Unlike PvRepeaterListOpen, this always prompts. Cancelling keeps the path already in the
        ' text box and reloads it; with an empty path the parser throws and its message is shown.
        openFileDialog1.Filter = "CSVファイル(*.csv;*.CSV)|*.csv;*.CSV"
        openFileDialog1.Title = "Please Open Repeaters List..."
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBoxFilePathRepeaterList.Text = openFileDialog1.FileName
            FormMain.StrOptionDvRepeaterFilePath = TextBoxFilePathRepeaterList.Text
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '----------- Second Repeater List Open

        Dim RepeaterListfileName As String, RepeaterListfilePath As String = TextBoxFilePathRepeaterList.Text, idx As Integer
        RepeaterListfileName = ""

        'string型オブジェクトの最後の'\'の位置を調べる。    
        idx = RepeaterListfilePath.LastIndexOf("\")

        '見つかった場合は、その場所から後の文字をすべて取得する。（String"\"の先頭にちならないように）    
        If idx >= 0 Then
            RepeaterListfileName = RepeaterListfilePath.Substring(idx + 1)
        End If

        ' Any exception ends the load with its message; nodes already added stay.
        Try
            'ファイルをオープン 
            Using parser As New FileIO.TextFieldParser(RepeaterListfilePath, System.Text.Encoding.GetEncoding(932))

                '読み込み方法をデリミタつきに設定
                parser.TextFieldType = FileIO.FieldType.Delimited

                'デリミタに,を設定
                parser.Delimiters = New String() {","}
                'フィールドが「"」で囲まれていない場合は、
                'フィールドの前後にあるスペースは取り除かれる
                parser.HasFieldsEnclosedInQuotes = True
                parser.TrimWhiteSpace = True
                'すべて読み込む
                TreeViewDrList.Nodes.Clear()
                ' Like the tree cleared just above, csvRecords is emptied only after the file has
                ' opened. A file that cannot be opened therefore leaves the previous list and tree
                ' in place.
                csvRecords.Clear()
                While Not parser.EndOfData
                    Dim RepeaterListCsvFields As String() = parser.ReadFields()
                    For Each field As String In RepeaterListCsvFields
                        csvRecords.Add(field)
                    Next
                End While

                'TreeNodeの作成
                Dim root_CSVFile As New TreeNodeEx(RepeaterListfileName)
                Dim strPrevRegion As String
                Dim strPrevService As String
                Dim strPrevRepeater As String
                strPrevRegion = "Nothing"
                strPrevService = "Nothing"
                strPrevRepeater = "Nothing"
                Dim i1 As Integer = 0
                Dim i2 As Integer = 0
                Dim i3 As Integer = 0

                root_CSVFile.SubFoldersAdded = True
                TreeViewDrList.Nodes.Add(root_CSVFile)

                ' This is the same traversal as in PvRepeaterListOpen. Pass n reads field 1 of row
                ' n + 1 at 18 + 17n, and each new field-1 value starts a full rescan for field 3
                ' and, for each new field 3, another for field 2.
                For j As Integer = 17 To csvRecords.Count - 1 Step 16
                    i1 = i1 + 1
                    If j + i1 >= csvRecords.Count Then
                        i1 = 0
                        Exit For
                    End If
                    If csvRecords(j + i1) <> strPrevRegion Then
                        Dim r_csvRegionFolder As New TreeNodeEx(csvRecords(j + i1))
                        r_csvRegionFolder.SubFoldersAdded = True
                        root_CSVFile.Nodes.Add(r_csvRegionFolder)
                        strPrevRegion = csvRecords(j + i1)
                        strPrevService = "Nothing"
                        For k As Integer = 19 To csvRecords.Count - 1 Step 16
                            i2 = i2 + 1
                            If k + i2 >= csvRecords.Count Then
                                i2 = 0
                                Exit For
                            End If
                            ' Field 3 at 20 + 17n is taken only when field 1, two places back,
                            ' equals the current region.
                            If csvRecords(k + i2) <> strPrevService And csvRecords(k + i2 - 2) = strPrevRegion Then
                                Dim r_csvServiceFolder As New TreeNodeEx(csvRecords(k + i2))
                                r_csvServiceFolder.SubFoldersAdded = True
                                r_csvRegionFolder.Nodes.Add(r_csvServiceFolder)
                                strPrevService = csvRecords(k + i2)
                                ' Index 19 + 17n, field 2 of each row; the region and service checks
                                ' look one place back at field 1 and one place ahead at field 3.
                                For l As Integer = 18 To csvRecords.Count - 1 Step 16
                                    i3 = i3 + 1
                                    If l + i3 >= csvRecords.Count Then
                                        i3 = 0
                                        Exit For
                                    End If
                                    If csvRecords(l + i3) <> strPrevRepeater And csvRecords(l + i3 + 1) = strPrevService And csvRecords(l + i3 - 1) = strPrevRegion Then
                                        Dim r_csvRepeaterFolder As New TreeNodeEx(csvRecords(l + i3))
                                        r_csvRepeaterFolder.SubFoldersAdded = True
                                        r_csvServiceFolder.Nodes.Add(r_csvRepeaterFolder)
                                        strPrevRepeater = csvRecords(l + i3)
                                    End If
                                Next l
                            End If
                        Next k
                    End If
                Next j
                TreeViewDrList.TopNode.Expand()
                parser.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same selection logic as OK_Button_Click, but the dialog is closed only inside a
    ''' matching branch, and this handler never sets DialogResult itself. A refused or unmatched
    ''' node leaves the dialog open.
    ''' </summary>
    Private Sub TreeViewDrList_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TreeViewDrList.MouseDoubleClick

        ' A node whose text fits none of the patterns reads no row and changes nothing. A missing
        ' selection throws and is swallowed.
        Try

            If TreeViewDrList.SelectedNode.Text Like "*430" Or _
                TreeViewDrList.SelectedNode.Text Like "*AP*" Or _
                (TreeViewDrList.SelectedNode.Text Like "*1200" Or TreeViewDrList.SelectedNode.Text Like "*12") And _
                FormMain.IntSelectDrMode = 3 Then

                Dim idxRepeater As Integer
                For Each strRepeater As String In csvRecords
                    ' Same matching as OK_Button_Click: only an equal field 2 matches, and +2 to
                    ' +6 are read from that position.
                    If TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 2 Then
                        Me.Close()
                        FormMain.TextBoxDvUrCall.Text = "CQCQCQ"
                        FormMain.LabelDvUrCallName.Text = "Yamakake CQ"


                    ElseIf TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 3 Then
                        Me.Close()
                        FormMain.TextBoxDvUrCall.Text = csvRecords(idxRepeater + 2)
                        FormMain.LabelDvUrCallName.Text = csvRecords(idxRepeater)

                        Dim r1 As String
                        Dim indx As Integer
                        ' Same first-match lookup as in OK_Button_Click: the value three places
                        ' after the first equal text, in any column, becomes R2.
                        For Each r1 In csvRecords
                            If FormMain.LabelDvAccessRepeaterName.Text = csvRecords(indx) Then
                                FormMain.TextBoxDvGatewayR2.Text = csvRecords(indx + 3)
                                Exit For
                            End If
                            indx = indx + 1
                        Next

                        FormMain.StrDvGatewayRepeaterCall = ""
                        ' The initialiser makes SpaceFlag start False for every matching row.
                        Dim SpaceFlag = False
                        For Each c As Char In csvRecords(idxRepeater + 2)
                            If (csvRecords(idxRepeater + 2) Like "?????? ?" And c <> " ") Or (csvRecords(idxRepeater + 2) Like "?????  ?" And SpaceFlag = False) Then
                                FormMain.StrDvGatewayRepeaterCall = FormMain.StrDvGatewayRepeaterCall + (c)
                                If c = " " Then
                                    SpaceFlag = True
                                End If
                            End If
                        Next
                        FormMain.StrDvGatewayRepeaterCall = "/" & FormMain.StrDvGatewayRepeaterCall
                        FormMain.TextBoxDvUrCall.Text = FormMain.StrDvGatewayRepeaterCall

                    ElseIf TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 4 Then
                        Me.Close()
                        FormMain.LabelDvAccessRepeaterName.Text = TreeViewDrList.SelectedNode.Text
                        If FormMain.TextBoxDvUrCall.Text = "CQCQCQ" Then
                            FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                            FormMain.TextBoxDvGatewayR2.Text = ""
                            FormMain.NumericUpDownFreq.Value = csvRecords(idxRepeater + 4)
                            FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                            FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                            FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                            FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                            FormMain.SetDup()
                        Else
                            FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                            FormMain.TextBoxDvGatewayR2.Text = csvRecords(idxRepeater + 3)
                            FormMain.NumericUpDownFreq.Value = csvRecords(idxRepeater + 4)
                            FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                            FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                            FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                            FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                            ' This path also stores field 8 as StrOptionDvRepeaterOffset, which
                            ' the OK button's version of this branch does not.
                            FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                            FormMain.SetDup()
                        End If
                    ElseIf TreeViewDrList.SelectedNode.Text = csvRecords(idxRepeater) And idxRepeater Mod 17 = 2 And FormMain.IntSelectDrMode = 5 Then
                        Me.Close()
                        FormMain.LabelDvAccessRepeaterName.Text = TreeViewDrList.SelectedNode.Text
                        If FormMain.TextBoxDvUrCall.Text = "CQCQCQ" And _
                            (csvRecords(idxRepeater + 2) Like "JP?Y?? ?" Xor csvRecords(idxRepeater + 2) Like "JR???  ?") Then

                            If csvRecords(idxRepeater + 2) Like "JP?Y?? ?" Xor csvRecords(idxRepeater + 2) Like "JR???  ?" Then

                                FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                                FormMain.TextBoxDvGatewayR2.Text = ""
                                If Len(csvRecords(idxRepeater + 4)) = 5 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0) & "0"
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                ElseIf Len(csvRecords(idxRepeater + 4)) = 6 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                End If
                                FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                                FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                                FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                                FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                                ' The offset is stored first and the radio buttons are then set
                                ' from the stored copy, which has the same effect as reading field
                                ' 8 directly.
                                Select Case FormMain.StrOptionDvRepeaterOffset
                                    Case "5"
                                        FormMain.RadioButtonOffset5M.Checked = True
                                    Case "0"
                                        FormMain.RadioButtonOffsetZero.Checked = True
                                End Select
                                FormMain.SetDup()
                            End If
                        Else
                            If csvRecords(idxRepeater + 2) Like "JP?Y?? ?" Xor csvRecords(idxRepeater + 2) Like "JR???  ?" Then
                                FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                                FormMain.TextBoxDvGatewayR2.Text = csvRecords(idxRepeater + 3)
                                If Len(csvRecords(idxRepeater + 4)) = 5 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0) & "0"
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                ElseIf Len(csvRecords(idxRepeater + 4)) = 6 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                End If
                                FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                                FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                                FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                                FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                                Select Case FormMain.StrOptionDvRepeaterOffset
                                    Case "5"
                                        FormMain.RadioButtonOffset5M.Checked = True
                                    Case "0"
                                        FormMain.RadioButtonOffsetZero.Checked = True
                                End Select
                                FormMain.SetDup()
                            ElseIf TreeViewDrList.SelectedNode.Text Like "*AP*" Then
                                FormMain.TextBoxDvAccessR1.Text = csvRecords(idxRepeater + 2)
                                FormMain.TextBoxDvGatewayR2.Text = csvRecords(idxRepeater + 3)
                                If Len(csvRecords(idxRepeater + 4)) = 5 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0) & "0"
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                ElseIf Len(csvRecords(idxRepeater + 4)) = 6 Then
                                    FormMain.LabelDvRepeaterFreq.Text = csvRecords(idxRepeater + 4).Substring(0)
                                    FormMain.NumericUpDownFreq.Value = FormMain.LabelDvRepeaterFreq.Text
                                End If
                                Select Case csvRecords(idxRepeater + 6)
                                    Case "5"
                                        FormMain.RadioButtonOffset5M.Checked = True
                                    Case "0"
                                        FormMain.RadioButtonOffsetZero.Checked = True
                                End Select
                                FormMain.StrOptionDvAccessCall = csvRecords(idxRepeater + 2)
                                FormMain.StrOptionDvGatewayCall = csvRecords(idxRepeater + 3)
                                FormMain.StrOptionDvRepeaterDup = csvRecords(idxRepeater + 5)
                                FormMain.StrOptionDvRepeaterOffset = csvRecords(idxRepeater + 6)
                                FormMain.SetDup()
                            End If
                        End If
                    End If
                    idxRepeater = idxRepeater + 1
                Next

            ElseIf (TreeViewDrList.SelectedNode.Text Like "*1200" Or TreeViewDrList.SelectedNode.Text Like "*12") And _
                    (FormMain.IntSelectDrMode = 4 Or _
                    FormMain.IntSelectDrMode = 5) Then
                ' No Exit Sub is needed here because this handler never closes the dialog on this
                ' path.
                MsgBox("Select 430MHzRepeater.", MsgBoxStyle.Critical, "Can't select the Repeater...")
            End If
        Catch
        End Try
    End Sub

    Private Sub DialogDrSet_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Activated fires on every activation, also as the file prompt closes, even once the dialog
        ' is hidden. Loading only while the tree is empty means a failed load is tried again at
        ' the next activation, but not while the prompt is up or the dialog is hidden.
        Static BlListOpening As Boolean
        If TreeViewDrList.Nodes.Count = 0 And Not BlListOpening And Visible Then
            BlListOpening = True
            ' Errors while reading the file are caught inside PvRepeaterListOpen, so control comes
            ' back here and the flag is cleared.
            PvRepeaterListOpen()
            BlListOpening = False
            ' Modes other than 3, 4 and 5 close the dialog straight after the list is loaded, and
            ' so does a file prompt cancelled with no path stored.
            If FormMain.IntSelectDrMode <> 3 And FormMain.IntSelectDrMode <> 4 And FormMain.IntSelectDrMode <> 5 Or TextBoxFilePathRepeaterList.Text = "" Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub DialogDrSet_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Load runs before the first Activated, so a path saved earlier in FormMain is already in
        ' the text box when PvRepeaterListOpen decides whether to prompt.
        TextBoxFilePathRepeaterList.Text = FormMain.StrOptionDvRepeaterFilePath
    End Sub

    Private Sub TreeViewDrList_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewDrList.AfterSelect

    End Sub
End Class
