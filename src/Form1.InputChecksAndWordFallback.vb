Imports Microsoft.Office.Interop 'Word
Imports Aspose.Words
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "文档处理组件申明"
#End Region

#Region "【文档设置】系列事件触发开始"

#Region "文件排版设置开始"

    ''' <summary>
    ''' Only digits, the decimal point and backspace get through; setting Handled to True
    ''' drops any other key. And binds tighter than Or, so the test reads as (digit) Or dot Or
    ''' backspace. Pasted text and repeated dots still get in, which is why the Validating handlers
    ''' parse the value again.
    ''' </summary>
    Private Sub TPageTop_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TPageTop.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same digit/dot/backspace filter as the top margin box; each numeric box below
    ''' repeats it.
    ''' </summary>
    Private Sub TPageBottom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TPageBottom.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TPageLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TPageLeft.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TPageRight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TPageRight.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TFontSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TFontSize.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TParaBefore_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TParaBefore.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TParaAfter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TParaAfter.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TRowSpace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TRowSpace.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "." Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' On leaving the box, Val reads the leading number and ignores the rest, so "2.5cm" gives 2.5,
    ''' "1.2.3" gives 1.2 and empty text gives 0. Anything below 0 or above 20 falls back to 1.5: 25
    ''' becomes 1.5, while 0 is kept. Writing the Double back as text normalises input such as
    ''' "02.50" to "2.5".
    ''' </summary>
    Private Sub TPageTop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPageTop.Validating
        Dim dTemp As Double
        dTemp = Val(TPageTop.Text)
        If dTemp < 0 Then
            dTemp = 1.5
        End If
        If dTemp > 20 Then
            dTemp = 1.5
        End If
        TPageTop.Text = dTemp
    End Sub

    ''' <summary>
    ''' The bottom margin follows the top-margin rule: 0 to 20 is kept, anything else becomes 1.5.
    ''' </summary>
    Private Sub TPageBottom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPageBottom.Validating
        Dim dTemp As Double
        dTemp = Val(TPageBottom.Text)
        If dTemp < 0 Then
            dTemp = 1.5
        End If
        If dTemp > 20 Then
            dTemp = 1.5
        End If
        TPageBottom.Text = dTemp
    End Sub

    ''' <summary>
    ''' Left and right margins use a lower ceiling of 15, so 16 resets to 1.5 while 15 is kept.
    ''' </summary>
    Private Sub TPageLeft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPageLeft.Validating
        Dim dTemp As Double
        dTemp = Val(TPageLeft.Text)
        If dTemp < 0 Then
            dTemp = 1.5
        End If
        If dTemp > 15 Then
            dTemp = 1.5
        End If
        TPageLeft.Text = dTemp
    End Sub

    Private Sub TPageRight_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPageRight.Validating
        Dim dTemp As Double
        dTemp = Val(TPageRight.Text)
        If dTemp < 0 Then
            dTemp = 1.5
        End If
        If dTemp > 15 Then
            dTemp = 1.5
        End If
        TPageRight.Text = dTemp
    End Sub

    ''' <summary>
    ''' Font size accepts 0 to 300, with 10.5 as the fallback; 301 becomes 10.5.
    ''' </summary>
    Private Sub TFontSize_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TFontSize.Validating
        Dim dTemp As Double
        dTemp = Val(TFontSize.Text)
        If dTemp < 0 Then
            dTemp = 10.5
        End If
        If dTemp > 300 Then
            dTemp = 10.5
        End If
        TFontSize.Text = dTemp
    End Sub

    ''' <summary>
    ''' Spacing before, spacing after and row spacing share a 0 to 100 range with 10.5 as the
    ''' fallback; 120 becomes 10.5.
    ''' </summary>
    Private Sub TParaBefore_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TParaBefore.Validating
        Dim dTemp As Double
        dTemp = Val(TParaBefore.Text)
        If dTemp < 0 Then
            dTemp = 10.5
        End If
        If dTemp > 100 Then
            dTemp = 10.5
        End If
        TParaBefore.Text = dTemp
    End Sub

    Private Sub TParaAfter_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TParaAfter.Validating
        Dim dTemp As Double
        dTemp = Val(TParaAfter.Text)
        If dTemp < 0 Then
            dTemp = 10.5
        End If
        If dTemp > 100 Then
            dTemp = 10.5
        End If
        TParaAfter.Text = dTemp
    End Sub

    Private Sub TRowSpace_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TRowSpace.Validating
        Dim dTemp As Double
        dTemp = Val(TRowSpace.Text)
        If dTemp < 0 Then
            dTemp = 10.5
        End If
        If dTemp > 100 Then
            dTemp = 10.5
        End If
        TRowSpace.Text = dTemp
    End Sub

    ''' <summary>
    ''' An emptied pattern box is refilled with its prompt text, so code reading it later never
    ''' finds it blank.
    ''' </summary>
    Private Sub TFilenameMove_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TFilenameMove.Validating
        If TFilenameMove.Text = "" Then
            TFilenameMove.Text = "请指定目标字符(支持正则表达式)"
        End If
    End Sub

    Private Sub TFileContentMove_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TFileContentMove.Validating
        If TFileContentMove.Text = "" Then
            TFileContentMove.Text = "请指定目标字符(支持正则表达式)"
        End If
    End Sub

    ''' <summary>
    ''' Values above 256 reset to 5 and values below 1 become 1: 300 gives 5, 0 gives 1.
    ''' </summary>
    Private Sub NFNamaLess_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NFNamaLess.Validating
        Dim iTemp As Long
        iTemp = Val(NFNamaLess.Value)
        If iTemp > 256 Then
            iTemp = 5
        End If
        If iTemp < 1 Then
            iTemp = 1
        End If
        NFNamaLess.Value = iTemp
    End Sub

    ''' <summary>
    ''' The content count allows 0 to 3276700, falling back to 100 above that: 4000000 gives 100, -3
    ''' gives 0.
    ''' </summary>
    Private Sub NFContenLess_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NFContenLess.Validating
        Dim iTemp As Long
        iTemp = Val(NFContenLess.Value)
        If iTemp > 3276700 Then
            iTemp = 100
        End If
        If iTemp < 0 Then
            iTemp = 0
        End If
        NFContenLess.Value = iTemp
    End Sub
    ''' <summary>
    ''' This runs on every change, so the name count is corrected at once, with a lower ceiling than
    ''' the Validating handler: 251 becomes 5. Writing Value back raises ValueChanged again only
    ''' when the value differs. The corrected value passes both tests, so this does not loop.
    ''' </summary>
    Private Sub NFNamaLess_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFNamaLess.ValueChanged
        Dim iTemp As Integer
        iTemp = Val(NFNamaLess.Value)
        If iTemp < 1 Then
            iTemp = 1
        End If
        If iTemp > 250 Then
            iTemp = 5
        End If
        NFNamaLess.Value = iTemp
    End Sub

#End Region

#Region "页眉页脚设置开始"
    ''' <summary>
    ''' An empty header box gets default text, so the header step always has content to write.
    ''' </summary>
    Private Sub THeader_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles THeader.Validating
        If THeader.Text = "" Then
            THeader.Text = "页眉内容"
        End If
    End Sub

    ''' <summary>
    ''' An emptied footer box is refilled with the same default text as the header box.
    ''' </summary>
    Private Sub TFooter_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TFooter.Validating
        If TFooter.Text = "" Then
            TFooter.Text = "页眉内容"
        End If
    End Sub

#End Region

#Region "文档查找替换设置开始"

    ''' <summary>
    ''' Clearing the font name falls back to the first list entry; SelectedIndex 0 needs the list to
    ''' hold at least one item.
    ''' </summary>
    Private Sub CmbFontname_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmbFontname.Validating
        If CmbFontname.Text = "" Then
            CmbFontname.SelectedIndex = 0
        End If
    End Sub

#End Region

#End Region


#Region "【替换设置】"
    ''' <summary>
    ''' Keeps the body find and replace lists paired line for line, and fills each empty box with
    ''' two sample lines first. Splitting gives one entry per line, and UBound returns the last
    ''' index, so two lines give 1. When the find list has more entries than the replace list, it is
    ''' rebuilt from its first entries only, each followed by a line break: finds a, b, c with
    ''' replacements x, y drop c. The replace list is never shortened.
    ''' </summary>
    Private Sub TLookRepBody_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TLookRepBody.Validating
        Dim sTemp() As String
        Dim sReTemp() As String
        Dim iUTemp As Long, iReUTemp As Long
        Dim i As Long
        If TLookRepBody.Text = "" Then
            TLookRepBody.Text = "查找1" & vbCrLf & "查找2"
        End If
        If TForRepBody.Text = "" Then
            TForRepBody.Text = "替换1" & vbCrLf & "替换2"
        End If

        sTemp = Split(TLookRepBody.Text, vbCrLf)
        iUTemp = UBound(sTemp)
        sReTemp = Split(TForRepBody.Text, vbCrLf)
        iReUTemp = UBound(sReTemp)

        If iReUTemp < iUTemp Then
            TLookRepBody.Text = ""
            For i = 0 To iReUTemp
                TLookRepBody.Text = TLookRepBody.Text & sTemp(i) & vbCrLf
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs the same pairing as TLookRepBody_Validating, so leaving either body box trims the find
    ''' list to the replacement count.
    ''' </summary>
    Private Sub TForRepBody_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TForRepBody.Validating
        Dim sTemp() As String
        Dim sReTemp() As String
        Dim iUTemp As Long, iReUTemp As Long
        Dim i As Long
        If TLookRepBody.Text = "" Then
            TLookRepBody.Text = "查找1" & vbCrLf & "查找2"
        End If
        If TForRepBody.Text = "" Then
            TForRepBody.Text = "替换1" & vbCrLf & "替换2"
        End If

        sTemp = Split(TLookRepBody.Text, vbCrLf)
        iUTemp = UBound(sTemp)
        sReTemp = Split(TForRepBody.Text, vbCrLf)
        iReUTemp = UBound(sReTemp)

        If iReUTemp < iUTemp Then
            TLookRepBody.Text = ""
            For i = 0 To iReUTemp
                TLookRepBody.Text = TLookRepBody.Text & sTemp(i) & vbCrLf
            Next
        End If
    End Sub

    ''' <summary>
    ''' Header/footer version of the pairing. The test iUTemp &gt; iReUTemp is the same condition
    ''' the body handlers write as iReUTemp &lt; iUTemp.
    ''' </summary>
    Private Sub TLookRepHF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TLookRepHF.Validating
        Dim sTemp() As String
        Dim sReTemp() As String
        Dim iUTemp As Long, iReUTemp As Long
        Dim i As Long
        If TLookRepHF.Text = "" Then
            TLookRepHF.Text = "查找1" & vbCrLf & "查找2"
        End If
        If TForRepHF.Text = "" Then
            TForRepHF.Text = "替换1" & vbCrLf & "替换2"
        End If

        sTemp = Split(TLookRepHF.Text, vbCrLf)
        iUTemp = UBound(sTemp)
        sReTemp = Split(TForRepHF.Text, vbCrLf)
        iReUTemp = UBound(sReTemp)

        If iUTemp > iReUTemp Then
            TLookRepHF.Text = ""
            For i = 0 To iReUTemp
                TLookRepHF.Text = TLookRepHF.Text & sTemp(i) & vbCrLf
            Next
        End If

    End Sub


    ''' <summary>
    ''' Repeats the header/footer pairing when the replacement box loses focus.
    ''' </summary>
    Private Sub TForRepHF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TForRepHF.Validating
        Dim sTemp() As String
        Dim sReTemp() As String
        Dim iUTemp As Long, iReUTemp As Long
        Dim i As Long
        If TLookRepHF.Text = "" Then
            TLookRepHF.Text = "查找1" & vbCrLf & "查找2"
        End If
        If TForRepHF.Text = "" Then
            TForRepHF.Text = "替换1" & vbCrLf & "替换2"
        End If

        sTemp = Split(TLookRepHF.Text, vbCrLf)
        iUTemp = UBound(sTemp)
        sReTemp = Split(TForRepHF.Text, vbCrLf)
        iReUTemp = UBound(sReTemp)

        If iReUTemp < iUTemp Then
            TLookRepHF.Text = ""
            For i = 0 To iReUTemp
                TLookRepHF.Text = TLookRepHF.Text & sTemp(i) & vbCrLf
            Next
        End If
    End Sub

    ''' <summary>
    ''' Checking this box clears ChVoid, so that action never leaves both checked.
    ''' </summary>
    Private Sub ChProBack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChProBack.CheckedChanged
        If ChProBack.Checked Then
            ChVoid.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The keyword box is usable only while header or footer deletion is checked, and this handler
    ''' reads both boxes. Selecting all its text when enabled lets new typing replace the existing
    ''' keywords in one go.
    ''' </summary>
    Private Sub ChFootDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChFootDel.CheckedChanged

        TDelKeysHF.Enabled = ChHeadDel.Checked Or ChFootDel.Checked

        If TDelKeysHF.Enabled Then
            TDelKeysHF.SelectAll()
        End If
    End Sub

#End Region

#Region "Word低速度处理"

#Region "Word低速度处理"
    ''' <summary>
    ''' Runs the Word-dependent steps for one file, then reloads the result into Aspose.Words. Doc
    ''' and Builder are ByRef, so when Word saved the file the caller receives a fresh Document read
    ''' from the temp copy and a DocumentBuilder bound to it; otherwise Doc stays as passed in.
    ''' OutFile, Doc and Builder are passed to DelPages and HypersEdit before that reload.
    ''' </summary>
    Private Function WordLowSpeedHandle(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef Doc As Aspose.Words.Document = Nothing, Optional ByRef Builder As DocumentBuilder = Nothing) As Boolean

        '2、打开Word选项一次处理
        '【删除页】
        If ChListWord.GetItemCheckState(13) = CheckState.Checked And CDelPages.Checked Then
            DelPages(sFile, OutFile, Doc, Builder, True)
        End If

        '【对口单位要求设置】
        If ChListWord.GetItemCheckState(7) = CheckState.Checked And ChBreakRep.Checked Then
            ' Word is started once, hidden and with alerts off so no dialog stalls a batch, and
            ' kept in PrntWord for the following files.
            If PrntWord Is Nothing Then
                PrntWord = New Microsoft.Office.Interop.Word.ApplicationClass
                PrntWord.Visible = False
                PrntWord.DisplayAlerts = 0
            End If

            'Word文档关闭
            On Error Resume Next
            ' Marking the previous document as saved lets Close discard it without a save prompt.
            ' Resume Next carries on when no document is open yet and PrntDoc is Nothing.
            PrntDoc.Saved = True
            On Error Resume Next
            PrntDoc.Close()
            On Error Resume Next
            PrntDoc = Nothing

            'Word文档组件实例
            On Error Resume Next
            ' Executing On Error clears Err, so the check below sees only a failure from Open, not
            ' from the close steps above. If Open fails or returns nothing, the function leaves
            ' before the conversion and before Doc is reloaded, and the result stays at the
            ' Boolean default False.
            PrntDoc = PrntWord.Documents.Open(sFile)
            If Err.Number Or PrntDoc Is Nothing Then
                Exit Function
            End If

            If ChStyleSet.Checked And ChBreakRep.Checked Then
                Dim rngTemp '替换容器
                PrntWord.Selection.Find.ClearFormatting() '清除Find的格式设置
                PrntWord.Selection.Find.Replacement.ClearFormatting() '清除replace的格式设置

                ' In Word's find codes, ^l is a manual line break and ^p a paragraph mark, so each
                ' soft break becomes a paragraph break. Wrap 1 continues past the end of the
                ' range, so the search runs from the cursor through the whole document.
                rngTemp = PrntWord.Selection.Find
                rngTemp.Text = "^l"
                rngTemp.Replacement.Text = "^p"
                rngTemp.Forward = True '向下查找
                rngTemp.Wrap = 1 '查找到达范围末尾时，继续查找
                rngTemp.Format = False '是否按照word的设置格式查找
                rngTemp.MatchCase = False '是否按照大小写查找
                rngTemp.MatchWholeWord = False '是否全字匹配
                rngTemp.MatchByte = True '是否按照全角格式查找
                rngTemp.MatchWildcards = False '是否使用通配符查找
                rngTemp.MatchSoundsLike = False '是否使用同音查找
                rngTemp.MatchAllWordForms = False '是否查找所有格式一致的文字
                rngTemp = Nothing

                ' Replace 2 replaces every match in one call rather than only the first.
                PrntWord.Selection.Find.Execute(Replace:=2) '参数Replace的含义：1-只替换第一个匹配项；2-替换全部匹配项
            End If
            ' This is set once the file is open in Word, even when the conversion itself was
            ' skipped because ChStyleSet was unchecked.
            LineBreakToParaBreak = True
        End If

        '【文本超链接】
        If ChListWord.GetItemCheckState(6) = CheckState.Checked Then
            HypersEdit(sFile, OutFile, Doc, Builder, True)
        End If

        'Word文档关闭
        '以下两行代码一般现在是成对出现的，保存编辑过文档
        If Strings.Right(sFile, 4).ToLower = ".doc" Then
            ' A file whose last four characters are ".doc" in any case goes to Temp.doc; all
            ' others, including ".docx", go to Temp.docx. Saving the Word copy and loading it with
            ' Aspose.Words is what carries the line-break changes into the later processing; when
            ' no file is open in Word or the save fails, the temp copy is not read.
            On Error Resume Next
            PrntDoc.SaveAs(StrDir & "\Temp.doc")
            PrntDoc.Close()
            PrntDoc = Nothing

            If Err.Number = 0 Then Doc = New Document(StrDir & "\Temp.doc")
        Else
            On Error Resume Next
            PrntDoc.SaveAs(StrDir & "\Temp.docx")
            PrntDoc.Close()
            PrntDoc = Nothing

            If Err.Number = 0 Then Doc = New Document(StrDir & "\Temp.docx")
        End If
        ' The builder is recreated against Doc, since one made for the earlier document would edit
        ' a Document the caller no longer holds.
        Builder = New DocumentBuilder(Doc)

    End Function
#End Region


#End Region

End Class
