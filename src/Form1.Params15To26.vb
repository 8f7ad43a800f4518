Imports System.io
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends this task's settings to params, one value per line with no labels, so a value is
    ''' known only by its position. The first line is 1 when item 24 of ChListWord is checked, which
    ''' is the 25th item because the index is zero-based. Every method below follows the same
    ''' pattern, with a list index one below the number in its name.
    ''' </summary>
    Private Function Params25(ByRef params As String)
        If ChListWord.GetItemChecked(24) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        ' RAllShape gives 1 when selected and 0 for any other choice in its group.
        If RAllShape.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If


        ' Each check box below adds one more line of 1 or 0. Inserting, removing or reordering a
        ' block shifts every value after it, both here and in any task appended later.
        If ChPicWid.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChPicHeight.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChOriSize.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChAlternativeText.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChHyperOri.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChScreenTips.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' This line holds three states from one radio group: RDelPics gives 0, RPicReplace gives
        ' 1, and neither selected gives 2. Choosing the third button, for example, writes "2".
        ' RDelPics is tested first, so it decides the value if both report checked.
        If RDelPics.Checked Then
            params = params & 0 & vbCrLf
        ElseIf RPicReplace.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 2 & vbCrLf
        End If


        ' The reset options start here, each mapping checked to 1 and unchecked to 0.
        If ChResetW.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChResetH.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChZoom.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChCrop.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChResetALt.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChResetHyper.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChScreenTip.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChInLine.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChFloat.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChHorizone.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChVertical.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        ' These two lines close this block, giving 22 lines in all for this method.
        If ChConBrt.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChPercent.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
    End Function


    ''' <summary>
    ''' Appends the flag for ChListWord item 6 followed by nine 1-or-0 lines, ten lines in total.
    ''' </summary>
    Private Function Params7(ByRef params As String)
        If ChListWord.GetItemChecked(6) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChCustomHyper.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChContentLink.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChTextLink.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChPicLink.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        ' Only RReplLink is tested, so any other button in its group writes 0.
        If RReplLink.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChKeepLinks.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChTextBoxShape.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChHyperDeep.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChLooSpeed.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
    End Function


    ''' <summary>
    ''' Appends this task's lines and also rewrites RndCopyList.txt in StrDir, so each call replaces
    ''' the file written by the call before.
    ''' </summary>
    Private Function Params26(ByRef params As String)
        If ChListWord.GetItemChecked(25) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChCopyRightText.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChRndCopyRightText.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChCopyMessChars.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChCopyRightImg.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        ' LCopyColor's background colour is stored as decimal channels joined by slashes on one
        ' line. For example, (255, 165, 0) becomes "255/165/0".
        params = params & LCopyColor.BackColor.R & "/" & LCopyColor.BackColor.G & "/" & LCopyColor.BackColor.B & vbCrLf

        If ChCopyMul.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' False overwrites the file instead of appending to it. Encoding.UTF8 makes the writer put
        ' a byte order mark at the start.
        Dim wr As New StreamWriter(StrDir & "\RndCopyList.txt", False, Encoding.UTF8)
        wr.Write(TCopyTextList.Text)
        ' This writes the six characters vbCrLf, not a line break. It follows the box text
        ' directly, so this marker text alone separates the free text from the list entries that
        ' come next.
        wr.Write("vbCrLf")
        Dim i As Long
        ' Each ListBox3 entry goes on its own line. With an empty list the loop runs zero times,
        ' so the two markers end up back to back.
        For i = 0 To ListBox3.Items.Count - 1
            wr.Write(ListBox3.Items(i) & vbCrLf)
        Next
        ' A second marker closes the list section.
        wr.Write("vbCrLf")
        ' Flush sends buffered text to the file before Close. Dispose then releases the writer.
        wr.Flush()
        wr.Close()
        wr.Dispose()
    End Function
    ''' <summary>
    ''' Appends the flag for list item 23, then name options as a mix of 1-or-0 flags, combo indexes
    ''' and a number.
    ''' </summary>
    Private Function Params24(ByRef params As String)
        If ChListWord.GetItemChecked(23) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If


        If ChNameRepDel.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChNameAdd.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' SelectedIndex is written as a number and is -1 when nothing is selected, so the line
        ' then reads -1 rather than being empty.
        params = params & CmbAfterRename.SelectedIndex & vbCrLf


        params = params & CmbNameAddFont.SelectedIndex & vbCrLf

        ' The NumericUpDown value is a Decimal converted with the current culture. A fractional
        ' value such as 10.5 may therefore appear with a comma on some systems.
        params = params & NNameAddFontsize.Value & vbCrLf

        If ChNameAddBold.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChNameAddItalic.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChNameAddU.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChNameAddDel.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' Uses the same R/G/B layout as the earlier colour line but with a trailing slash, so
        ' white is stored as "255/255/255/".
        params = params & LNameAddColor.BackColor.R & "/" & LNameAddColor.BackColor.G & "/" & LNameAddColor.BackColor.B & "/" & vbCrLf

    End Function


    ''' <summary>
    ''' Writes four lines: the flag for list item 22 and three 1-or-0 options.
    ''' </summary>
    Private Function Params23(ByRef params As String)
        If ChListWord.GetItemChecked(22) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChReadPages.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChReadWCCount.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChDetectProtect.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
    End Function

    ''' <summary>
    ''' Appends the flag for list item 21, then 1-or-0 flags mixed with numbers, combo indexes and
    ''' free text, each on a fixed line.
    ''' </summary>
    Private Function Params22(ByRef params As String)
        If ChListWord.GetItemChecked(21) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If RprintOnly.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' NMergeMax is stored as its plain number, again formatted with the current culture.
        params = params & NMergeMax.Value & vbCrLf

        If ChSinglePrnt.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' TMergeName's text is copied as typed. An empty box still produces an empty line, so the
        ' positions after it hold. A line break inside the text would add a line and move them.
        params = params & TMergeName.Text & vbCrLf

        If ChMergeAndPrnt.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' The copy count and then the CmbInsertBreak index each get their own line.
        params = params & NCopy.Value & vbCrLf
        params = params & CmbInsertBreak.SelectedIndex & vbCrLf
        If ChAllPage.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChEven.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChOdd.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        ' Only RPrntAll is tested, so any other choice in the group writes 0. The TPrntCustom text
        ' on the next line is written whether or not that choice is selected.
        If RPrntAll.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        params = params & TPrntCustom.Text & vbCrLf

        If ChPrntBrk.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        params = params & CmbPrnt.SelectedIndex & vbCrLf

    End Function
    ''' <summary>
    ''' This method and the two after it each add a single line: the flag for list item 20, 19 or 18
    ''' in turn.
    ''' </summary>
    Private Function Params21(ByRef params As String)
        If ChListWord.GetItemChecked(20) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

    End Function
    Private Function Params20(ByRef params As String)

        If ChListWord.GetItemChecked(19) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

    End Function
    Private Function Params19(ByRef params As String)
        If ChListWord.GetItemChecked(18) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
    End Function
    ''' <summary>
    ''' Adds the flag for list item 17, the CmbSaveas index, and then two 1-or-0 options.
    ''' </summary>
    Private Function Params18(ByRef params As String)
        If ChListWord.GetItemChecked(17) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        params = params & CmbSaveas.SelectedIndex & vbCrLf

        If ChImgDoc.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChGrayTiff.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

    End Function
    ''' <summary>
    ''' Adds the flag for list item 16 and three 1-or-0 options.
    ''' </summary>
    Private Function Params17(ByRef params As String)
        If ChListWord.GetItemChecked(16) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChPageSetup.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

        If ChOmitEdge.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        If ChStyleSet.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If

    End Function
    ''' <summary>
    ''' Adds the flag for list item 15, two flags each followed by the text of LDocHead or LDocRear,
    ''' the CmbInsertBreaks index, and a last flag followed by the NInsertMid number.
    ''' </summary>
    Private Function Params16(ByRef params As String)
        If ChListWord.GetItemChecked(15) Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If


        If ChInsertHead.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        params = params & LDocHead.Text & vbCrLf

        If ChInsertRear.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        params = params & LDocRear.Text & vbCrLf
        params = params & CmbInsertBreaks.SelectedIndex & vbCrLf

        If ChInsertMid.Checked Then
            params = params & 1 & vbCrLf
        Else
            params = params & 0 & vbCrLf
        End If
        params = params & NInsertMid.Value & vbCrLf
    End Function
    ''' <summary>
    ''' Appends the flag for list item 14 and four 1-or-0 options, then rewrites RepLookFors.txt
    ''' with the four search and replacement texts.
    ''' </summary>
    Private Function Params15(ByRef Params As String)
        If ChListWord.GetItemChecked(14) Then
            Params = Params & 1 & vbCrLf
        Else
            Params = Params & 0 & vbCrLf
        End If

        If ChReplace.Checked Then
            Params = Params & 1 & vbCrLf
        Else
            Params = Params & 0 & vbCrLf
        End If

        If ChRepBox.Checked Then
            Params = Params & 1 & vbCrLf
        Else
            Params = Params & 0 & vbCrLf
        End If

        If ChRepHeader.Checked Then
            Params = Params & 1 & vbCrLf
        Else
            Params = Params & 0 & vbCrLf
        End If

        If ChRepFooter.Checked Then
            Params = Params & 1 & vbCrLf
        Else
            Params = Params & 0 & vbCrLf
        End If

        ' Overwrites any earlier file in StrDir, using UTF-8 with a byte order mark.
        Dim Wr As New StreamWriter(StrDir & "\RepLookFors.txt", False, Encoding.UTF8)
        ' Each of the four texts is followed by a real line break and then the literal marker text
        ' vbCrLf. The order is TLookRepBody, TForRepBody, TLookRepHF, TForRepHF, so an empty box
        ' still leaves its line break and marker in place.
        Wr.Write(TLookRepBody.Text & vbCrLf & "vbCrLf" & TForRepBody.Text & vbCrLf & "vbCrLf" & TLookRepHF.Text & vbCrLf & "vbCrLf" & TForRepHF.Text & vbCrLf & "vbCrLf")
        Wr.Flush()
        Wr.Close()
        Wr.Dispose()
    End Function

End Class
