' Saves the elements on Form1's work area (Panel2) to a text file ending in ".code", lists the
' ".code" files next to the executable, and loads one back. Saving reads each element's properties
' from Form1.ElementStyle and from the live control in Form1.ObjZO. It writes one line per
' element: the name, then "Eigenschaft:Wert" pairs, each followed by "|", with colons inside
' values written as ";;". Loading clears the work area, parses each line into a SortedList in
' ElementStyle, and passes the name to class_ladeElemente. All shared state lives on Form1; this
' class keeps only its dispose flag.
Imports System.IO
Public Class class_speicher_alle_daten
    Implements IDisposable

    Private disposedValue As Boolean
    Public Sub New()
        disposedValue = False
    End Sub
    Public Sub speicher_alle_daten()


        ' Scrolling back to the origin first means the Location values read below are not shifted
        ' by the current scroll offset.
        Form1.SplitContainer1.Panel2.AutoScrollPosition = New Point(0, 0)

        ' The text box value becomes the file name, and the placeholder "noch keines geladen"
        ' counts as no name.
        If Form1.TextBox1.Text = "" Or Form1.TextBox1.Text = "noch keines geladen" Then
            MsgBox("Wenn Sie neu speichern wollen, tragen Sie" & vbCrLf & _
                  "bitte einen noch nicht verwendeten Namen in die Textbox." & vbCrLf & vbCrLf & _
                  "Oder wollen Sie ein bereits existierendes Projekt überschreiben," & vbCrLf & _
                  "dann wählen Sie bitte ein existierendes Objekt aus der unteren Liste.")
            Form1.TextBox1.Focus()
            Exit Sub
        End If
        If Form1.ElementStyle.Count = 0 Then
            MsgBox("Sie haben keine Elemente ausgewählt.")
            Exit Sub
        End If


        Try

            Dim tmp As String = ""

            For Each inhalt As String In Form1.newElement.Keys

                ' Keys without an underscore are skipped, so only numbered work-area elements are
                ' written.
                If inhalt.IndexOf("_") = -1 Then Continue For 'nur controls in Panel2

                Dim SL As Collections.SortedList = Form1.ElementStyle(inhalt)

                Form1.ListBox1.Items.Add("result von " & inhalt)
                ' A record starts with the element name and "|", and the property pairs follow.
                tmp = tmp & inhalt & "|"
                For Each eigenschaft As String In SL.Keys

                    If eigenschaft = "BackColor" Or eigenschaft = "ForeColor" Then

                        Form1.ListBox1.Items.Add(eigenschaft & " " & SL(eigenschaft).ToString)

                        ' Colors come from the live control as an ARGB integer, not from the
                        ' stored style value; opaque red, for example, is written as -65536.
                        If eigenschaft = "BackColor" Then tmp = tmp & eigenschaft & ":" & Form1.ObjZO(inhalt).BackColor.ToArgb & "|"
                        If eigenschaft = "ForeColor" Then tmp = tmp & eigenschaft & ":" & Form1.ObjZO(inhalt).ForeColor.ToArgb & "|"


                    ElseIf eigenschaft = "FontName" Then

                        ' The FontName key writes both size and name from the control's actual
                        ' Font. Any other key containing "Font" is dropped by the last branch.
                        Form1.ListBox1.Items.Add("FontSize " & Form1.ObjZO(inhalt).Font.Size.ToString)
                        Form1.ListBox1.Items.Add("FontName " & Form1.ObjZO(inhalt).Font.Name)

                        tmp = tmp & "FontSize" & ":" & Form1.ObjZO(inhalt).Font.Size.ToString & "|"
                        tmp = tmp & "FontName" & ":" & Form1.ObjZO(inhalt).Font.Name & "|"

                        ' A Regular style is left out of the record. Continue For moves on to the
                        ' next property of the same element.
                        If Form1.ObjZO(inhalt).Font.Style.ToString = "Regular" Then Continue For
                        tmp = tmp & "FontStyle" & ":" & Form1.ObjZO(inhalt).Font.Style.ToString & "|"

                    ElseIf eigenschaft = "X" Then

                        ' The X key writes both coordinates. A separate Y key matches no branch,
                        ' so it is never written twice.
                        tmp = tmp & "X" & ":" & Form1.ObjZO(inhalt).location.X & "|"
                        tmp = tmp & "Y" & ":" & Form1.ObjZO(inhalt).location.Y & "|"

                    ElseIf eigenschaft = "Image" Then

                        ' Appending "" turns a missing ImageLocation into an empty value. A path
                        ' such as "C:\bild.png" is stored as "C;;\bild.png" so the load-time split
                        ' on ":" leaves it whole.
                        tmp = tmp & eigenschaft & ":" & (Form1.ObjZO(inhalt).ImageLocation & "").Replace(":", ";;") & "|"

                    ElseIf eigenschaft = "Gruppe" Then

                        tmp = tmp & eigenschaft & ":" & Form1.ElementStyle(inhalt).item(eigenschaft) & "|"

                    ElseIf eigenschaft = "Checked" Then

                        Form1.ListBox1.Items.Add(eigenschaft & " " & Form1.ObjZO(inhalt).checked.ToString)
                        tmp = tmp & "Checked" & ":" & Form1.ObjZO(inhalt).checked.ToString & "|"

                    ElseIf eigenschaft = "TextAlign" And inhalt.IndexOf("RichTextBox") = -1 And inhalt.IndexOf("ComboBox") = -1 Then

                        ' TextAlign is read late-bound by name. For RichTextBox and ComboBox names
                        ' this branch is skipped, and their stored style value is written by the
                        ' last branch instead.
                        Form1.ListBox1.Items.Add("speicher TextAlign " & CallByName(Form1.ObjZO(inhalt), "TextAlign", CallType.Get))
                        tmp = tmp & "TextAlign" & ":" & CallByName(Form1.ObjZO(inhalt), "TextAlign", CallType.Get) & "|"

                    ElseIf inhalt.IndexOf("ComboBox") > -1 And eigenschaft = "Text" Then

                        ' A ComboBox's text comes from the stored style, not from the control.
                        Dim inhalt2 As String = Form1.ElementStyle(inhalt).item("Text")
                        tmp = tmp & "Text" & ":" & inhalt2.Replace(":", ";;") & "|"

                    ElseIf eigenschaft <> "X" And eigenschaft <> "Y" And eigenschaft.IndexOf("Font") = -1 Then

                        ' Every remaining property is copied from the stored style list, with
                        ' colons escaped.
                        Form1.ListBox1.Items.Add("g " & eigenschaft & " " & SL(eigenschaft).ToString)
                        tmp = tmp & eigenschaft & ":" & SL(eigenschaft).ToString.Replace(":", ";;") & "|"

                    End If

                Next

                ' The line break ends one element's record.
                tmp = tmp & vbCrLf

            Next

            '| Anfang Schreibe Ini
            Dim dateiNameImport = Form1.TextBox1.Text & ".code"

            Form1.ListBox1.Items.Add("pfadSave " & dateiNameImport)

            ' After the text is handed to class_save_read, the file list is rebuilt so the new
            ' save shows up.
            Using mod1_codeStyle As New class_save_read
                mod1_codeStyle.schreibeIni(dateiNameImport, tmp)
            End Using
            '| Ende Schreibe Ini
            LadeAlleSourceCodeDateien()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    'Ende Speicher alle Daten

    Private Function getHexColor(ByVal wertI As Color) As String
        ' Each channel is padded to two hex digits; R=255, G=8, B=0 gives "#FF0800".
        Return ("#" & Hex(wertI.R).PadLeft(2, "0"c) & Hex(wertI.G).PadLeft(2, "0"c) & Hex(wertI.B).PadLeft(2, "0"c))
    End Function
    Public Sub LadeAlleSourceCodeDateien()
        Form1.ListBox2.Items.Clear()
        Dim PfadString As String

        Dim tmp As String
        PfadString = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

        '| hole alle dateien
        Dim folder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(PfadString)

        ' Each entry is the 19-character timestamp "dd.MM.yyyy HH:mm:ss", a space, then the name.
        ' lade_projekt depends on this 20-character prefix.
        For Each FileI As System.IO.FileInfo In folder.GetFiles("*.code")
            tmp = Path.GetFileNameWithoutExtension(FileI.Name)
            Form1.ListBox2.Items.Add(FileI.LastWriteTime.ToString("dd.MM.yyyy HH:mm:ss") & " " & tmp)

        Next
    End Sub
    ''' <summary>
    ''' Linear search of ZO_style for the first value equal to wertI, returning its key, or "" if
    ''' none matches. Every value checked is also logged to ListBox1.
    ''' </summary>
    Private Function getKeyFromValue(ByVal wertI As Object) As Object

        Dim rc As String = ""
        Dim index As Integer

        For index = 0 To Form1.ZO_style.Count - 1

            Form1.ListBox1.Items.Add(Form1.ZO_style.GetByIndex(index))

            If Form1.ZO_style.GetByIndex(index) = wertI Then
                rc = Form1.ZO_style.GetKey(index)
                Exit For
            End If
        Next

        Return rc
    End Function
    Public Sub lade_projekt()

        Try

            ' Confirmation is asked only when the work area already holds elements.
            If Form1.ElementStyle.Count > 0 Then

                Dim abfrage As Integer

                Using wecker = New class_message_dialog
                    abfrage = wecker.frage_ja_nein("Sie haben bereits Elemente auf der Arbeitsfläche." & vbCrLf & _
                    "Mit dem laden werden diese verworfen." & vbCrLf & vbCrLf & _
                    "Wollen Sie die bereits existierenden Daten verwerfen?")

                End Using

                ' Any answer but No goes on and discards the work area.
                If abfrage = MsgBoxResult.No Then Exit Sub

            End If


            ' With no selection, SelectedIndex is -1 and indexing throws, which ends in the
            ' message box below.
            Dim lv_Item As String = Form1.ListBox2.Items(Form1.ListBox2.SelectedIndex).ToString
            ' Substring(20) removes the timestamp prefix written by LadeAlleSourceCodeDateien.
            Dim tmpDateinamePT2 As String = lv_Item.Substring(20) & ".code"
            Dim anweisung As String = ""

            Using obj As New class_save_read
                anweisung = obj.leseIni(tmpDateinamePT2)
                ' An empty file aborts before anything on the work area is cleared.
                If anweisung = "" Then Exit Sub
            End Using

            Form1.TextBox1.Text = lv_Item.Substring(20)

            ' lösche alle bereits vorhandenen Einträge
            loeschen_Eintraege_Arbeitsflaeche()
            ' The counter restarts at 3 and is raised past the highest loaded number, so names
            ' ending in "_7" leave it at 8.
            Form1.elemCounter = 3

            Dim objECode() As String = Trim(anweisung).Split(vbCrLf)
            ' The stored text ends with a line break, so the last split piece holds no record and
            ' the loop stops before it.
            For i As Integer = 0 To objECode.Length - 2

                Dim eigenschaftZeilen() As String = Trim(objECode(i)).Split("|")

                If i > 0 Then eigenschaftZeilen(0) = eigenschaftZeilen(0).Substring(1)

                Dim sl As Collections.SortedList = New Collections.SortedList
                ' Piece 0 is the name, and the last piece is empty after the trailing "|".
                ' "Label_4|X:10|Y:20|" gives pieces 1 to 2.
                For a As Integer = 1 To eigenschaftZeilen.Length - 2  ' letztes |
                    Dim eig() As String = Trim(eigenschaftZeilen(a)).Split(":")
                    ' Splitting at ":" is safe because values had their colons escaped as ";;",
                    ' which is turned back here. A repeated key in one record makes Add throw.
                    sl.Add(eig(0).ToString, eig(1).ToString.Replace(";;", ":"))
                Next
                ' The text after the first underscore must be numeric, or CInt throws and loading
                ' stops with a message.
                Dim idx As String = Trim(eigenschaftZeilen(0)).Substring(Trim(eigenschaftZeilen(0)).IndexOf("_") + 1)
                If CInt(idx) >= Form1.elemCounter Then Form1.elemCounter = CInt(idx) + 1
                Form1.ElementStyle.Add(Trim(eigenschaftZeilen(0)), sl)

                ' The loader object gets the element name and is disposed at once by the empty
                ' Using block.
                Dim ladeElemFormX As New class_ladeElemente(Trim(eigenschaftZeilen(0)))
                Using ladeElemFormX
                End Using

            Next


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Private Sub Label_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MsgBox("hier " & sender.Name)
    End Sub
    Private Sub schreibe_elemente_auf_arbeitsflaeche()

        For Each tmpZO As String In Form1.ElementStyle.Keys

            ' The last character of aktion is cut and "UP" appended, so "LabelX" would call a
            ' method named "LabelUP" on this object.
            Dim newAK As String = Form1.aktion.Substring(0, Form1.aktion.Length - 1)

            Try
                CallByName(Me, newAK & "UP", CallType.Method)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' The loop ends after the first key, so at most one call is made.
            Exit Sub 'nur zu testzwecken

        Next

    End Sub

    Public Sub loeschen_Eintraege_Arbeitsflaeche()

        Try

            Dim slhelp As Collections.SortedList = New Collections.SortedList

            ' ObjZO is only read during this loop. Its entries are collected in slhelp and removed
            ' afterwards, because removing from a collection while enumerating it would break the
            ' For Each.
            For Each inhalt As String In Form1.ObjZO.Keys

                If inhalt.IndexOf("_") > -1 Then
                    ' Both the control and its label are removed from the panel, each only if
                    ' present.
                    If Form1.SplitContainer1.Panel2.Controls.IndexOfKey(inhalt) > -1 Then Form1.SplitContainer1.Panel2.Controls.RemoveByKey(inhalt)
                    If Form1.SplitContainer1.Panel2.Controls.IndexOfKey(Form1.LabelZO(inhalt).Name) > -1 Then Form1.SplitContainer1.Panel2.Controls.RemoveByKey(Form1.LabelZO(inhalt).Name)

                    slhelp.Add(inhalt, Now)
                    If Form1.LabelZO.Contains(inhalt) Then Form1.LabelZO.Remove(inhalt)

                    If Form1.ElementStyle.Contains(inhalt) Then Form1.ElementStyle.Remove(inhalt)

                    If Form1.newElement.Contains(inhalt) Then Form1.newElement.Remove(inhalt)

                    If Form1.GruppeRadioButton.Contains(inhalt) Then Form1.GruppeRadioButton.Remove(inhalt)

                    If Form1.InhaltComboBox.Contains(inhalt) Then Form1.InhaltComboBox.Remove(inhalt)


                End If

            Next

            For Each tmpinhalt As String In slhelp.Keys
                Form1.ObjZO.Remove(tmpinhalt)
                Form1.ListBox1.Items.Add("loeschen " & tmpinhalt)
            Next

            slhelp.Clear()

        Catch ex As Exception
            MsgBox("fehler beim loeschen " & ex.Message)
        End Try

    End Sub


#Region "IDisposable Support"

    ''' <summary>
    ''' There are no resources to release; only the flag is set.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird hinzugefügt, um das Dispose-Muster ordnungsgemäß zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Halten Sie diesen Code nicht in einer Überladung der Dispose(ByVal disposing As Boolean)-Funktion auf.
        Dispose(True)
        ' No finalizer work is needed after an explicit Dispose.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
