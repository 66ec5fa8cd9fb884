' Drives a visual page editor in which controls, held in SortedLists keyed by control name, are
' dragged from the left pane onto the right work pane or nudged pixel by pixel with the number
' pad. Their style values are recorded, and the page is rendered as HTML, previewed in WebBrowser1
' and written below the web directory. Shared state links the handlers: aktion names the active
' element, aktObj is its control, keyMouse picks mouse or key moving, and Gruppe holds a
' per-element click counter that click_Event turns into one of four states. Context-menu handlers
' set that counter one below the wanted state and then call click_Event, which increments it.
' Loading, saving, HTML building and filling the properties panel are passed to helper classes
' that are created and disposed per call.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Mirrors the NumLock state: set in Form1_Load, then flipped by key_Event on each NumLock key
    ''' press.
    ''' </summary>
    Public KeysNumLock As Boolean
    Public grundFarbe As Color
    ''' <summary>
    ''' Name of the active element, used as the key into ObjZO, LabelZO, ElementStyle and Gruppe; an
    ''' empty string means nothing is selected.
    ''' </summary>
    Public aktion As String
    ''' <summary>
    ''' Control belonging to aktion, accessed late-bound, so members such as location and focus are
    ''' resolved at run time.
    ''' </summary>
    Public aktObj As Object

    ''' <summary>
    ''' Properties panel created in panEingabe; it is in front and visible during editing (click
    ''' state 3) and sent back and hidden otherwise.
    ''' </summary>
    Public pannelEingabe As Panel

    Public posMouse As Point

    Public elemCounter As Integer
    ''' <summary>
    ''' Move mode of the active element: "mouse" lets myMovePanel2 drag it, "key" blocks dragging
    ''' and lets key_Event nudge it, and it is empty after release.
    ''' </summary>
    Public keyMouse As String
    Public aktives_menue_sender As Object ' Elemente als objekte speichern und bei key wieder abfragen
    Public aktives_menue_e As MouseEventArgs
    Public aktives_menue_key As KeyEventArgs
    ''' <summary>
    ''' Per-element tables keyed by control name. ObjZO maps to the control, LabelZO to the label
    ''' showing its position, ElementStyle to a nested list of style values such as X, Y, BackColor
    ''' (an ARGB integer) and Checked, mLocation to the spot it returns to, and Gruppe to its click
    ''' counter. Elements listed in newElement are moved in place on the work pane; others are
    ''' swapped for a counterpart control when dragged.
    ''' </summary>
    Public mLocation, newElement, ElementStyle, ElementStyleDetail, LabelZO, ObjZO, id, Gruppe, ablageText, GruppeRadioButton, InhaltComboBox As New SortedList
    Public saveCode, saveHTML, nameSeiteHTML As String
    ''' <summary>
    ''' Maps control property names to CSS property names, e.g. BackColor to background-color and X
    ''' to left.
    ''' </summary>
    Public ZO_style As New SortedList
    Public arrayElemente() As String
    Public arrayStyle() As String


    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' SortedList.Add throws on an existing key, so this must run only once; in this file it is
    ''' called only from Form1_Load.
    ''' </summary>
    Private Sub getZO_style()
        ZO_style.Add(("BackColor"), ("background-color"))

        ZO_style.Add(("ForeColor"), ("color"))

        ZO_style.Add(("Height"), ("height"))

        ZO_style.Add(("Width"), ("width"))

        ZO_style.Add(("Y"), ("top"))

        ZO_style.Add(("X"), ("left"))

        ZO_style.Add(("TextAlign"), ("text-align"))
    End Sub

    ''' <summary>
    ''' Sizes the properties panel to the left pane, adds it to the form itself rather than to a
    ''' pane, and starts it behind the other controls.
    ''' </summary>
    Private Sub panEingabe()
        pannelEingabe = New Panel
        pannelEingabe.BackColor = Color.Violet
        pannelEingabe.Width = SplitContainer1.Panel1.Width
        pannelEingabe.Height = SplitContainer1.Panel1.Height
        Me.Controls.Add(pannelEingabe)
        pannelEingabe.SendToBack()
    End Sub



    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The web root comes from the WEBVERZEICHNIS environment variable, with a fixed default
        ' when that variable is unset or empty.
        TextBox2.Text = Environ("WEBVERZEICHNIS")
        If TextBox2.Text = "" Then TextBox2.Text = "C:\wamp\www"
        ' IsKeyLocked returns a Boolean, and Nothing converts to False, so this branch runs when
        ' NumLock is off.
        If Control.IsKeyLocked(Keys.NumLock) = Nothing Then
            Using c As New class_message_dialog
                c.achtung("Bitte aktivieren Sie den NummernBlock mit der 'Num'-Taste." & vbCrLf & "Sonst ist die Funktion 'Verschieben mittels key' nicht möglich.")
            End Using
            KeysNumLock = False
        Else
            KeysNumLock = True
        End If
        ' ZO_style must be filled first, and panEingabe must run before the MouseClick handler is
        ' attached to pannelEingabe below.
        getZO_style()

        panEingabe()


        ' A class_elemente is constructed with this form and disposed at once, so its work can
        ' only happen in its constructor or Dispose.
        Using c As New class_elemente(Me)



        End Using


        AddHandler pannelEingabe.MouseClick, AddressOf Me.clickPannelEingabe

        AddHandler SplitContainer1.Panel1.MouseMove, AddressOf Me.myMovePanel1
        AddHandler SplitContainer1.Panel2.MouseMove, AddressOf Me.myMovePanel2
        AddHandler SplitContainer1.Panel1.MouseClick, AddressOf Me.myClickPanel1
        AddHandler SplitContainer1.Panel2.MouseClick, AddressOf Me.myClickPanel2

        AddHandler SplitContainer1.Panel1.Resize, AddressOf Me.myResizePanel1


        ' A mouse down anywhere on the work pane closes the element context menu and forgets which
        ' element opened it.
        AddHandler SplitContainer1.Panel2.MouseDown, AddressOf Me.ContextMenu_close

        WebBrowser1.Visible = False

        grundFarbe = Button_Vorschau.BackColor

        ' Aligns the right-edge buttons once at start; myResizePanel1 repeats this on every resize
        ' of the left pane.
        pass_groesse_an()

        RichTextBox1.BackColor = Color.LightPink
        RichTextBox1.ReadOnly = True
        RichTextBox1.SelectionAlignment = HorizontalAlignment.Left

        Using c As New class_speicher_alle_daten
            c.LadeAlleSourceCodeDateien()
        End Using


        ' A label far down at y = 1500 makes the auto-scrolling work pane at least that tall, so
        ' elements can be placed below the visible area.
        Dim l11 As New Label
        l11.Location = New Point(10, 1500)
        l11.Text = "ende gut alles gut"

        SplitContainer1.Panel2.AutoScroll = True
        SplitContainer1.Panel2.VerticalScroll.Visible = True
        SplitContainer1.Panel2.Controls.Add(l11)

        Using c4 As New class_checkip
            c4.checkip()
        End Using
        ' The folder controls and the diagnostic ListBox1 are hidden once setup is done.
        TextBox2.Visible = False
        Button2.Visible = False
        TextBox3.Visible = False
        Button3.Visible = False
        ListBox1.Visible = False


    End Sub

    Public Sub clickPannelEingabe(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub
    Private Sub ContextMenu_close(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ContextMenuStrip1.Hide()
        aktives_menue_sender = Nothing
    End Sub

    Private Sub myResizePanel1(ByVal sender As Object, ByVal e As System.EventArgs)
        pass_groesse_an()

    End Sub
    ''' <summary>
    ''' Keeps the three buttons flush with the right edge of the left pane while their Y is
    ''' unchanged. For example, a 400-pixel pane and a 120-pixel button give X = 280. BringToFront
    ''' keeps them above neighbouring controls.
    ''' </summary>
    Private Sub pass_groesse_an()
        Button_Vorschau.Location = New Point(SplitContainer1.Panel1.Width - Button_Vorschau.Width, Button_Vorschau.Location.Y)
        Button_Vorschau.BringToFront()

        Button1.Location = New Point(SplitContainer1.Panel1.Width - Button1.Width, Button1.Location.Y)
        Button1.BringToFront()

        Button4.Location = New Point(SplitContainer1.Panel1.Width - Button4.Width, Button4.Location.Y)
        Button4.BringToFront()
    End Sub
    ''' <summary>
    ''' Clicking the left pane while a dragged element is active puts it back. Elements listed in
    ''' newElement are left alone, and with nothing active the click does nothing.
    ''' </summary>
    Private Sub myClickPanel1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If aktion = "" Then
        ElseIf newElement.IndexOfKey(aktion) > -1 Then
            Exit Sub
        Else
            setzeAusgangsPos()

        End If


    End Sub

    Private Sub myClickPanel2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)


    End Sub
    ''' <summary>
    ''' Returns aktObj to its home position from mLocation and ends the selection; without a stored
    ''' position the element stays where it is and remains active.
    ''' </summary>
    Private Sub setzeAusgangsPos()
        If aktion = "" Or mLocation.IndexOfKey(aktion) = -1 Then
            Exit Sub


        End If

        aktObj.location = mLocation(aktion)
        aktion = ""
        aktObj = Nothing
    End Sub
    ''' <summary>
    ''' Drags the active element across the left pane; elements in newElement are never moved here.
    ''' </summary>
    Private Sub myMovePanel1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If aktObj Is Nothing Then Exit Sub


        If newElement.IndexOfKey(aktion) > -1 Then

            Exit Sub

        End If

        ' Moving back from the work pane: every "2" in the name becomes "1", so "Feld2" becomes
        ' "Feld1". The "1" control is shown and made active, and the "2" control is hidden.
        If aktion.IndexOf("2") > -1 Then
            Dim a1 As String = aktion
            Dim a2 As String = aktion
            a1 = a1.Replace("2", "1")
            aktion = a1
            aktObj = ObjZO(a1)
            ObjZO(a1).Visible = True
            ObjZO(a2).Visible = False
        End If


        aktObj.location = e.Location

    End Sub

    ''' <summary>
    ''' posMouse is set before the early exits, so it holds the last cursor position on the work
    ''' pane even when nothing is dragged.
    ''' </summary>
    Private Sub myMovePanel2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        posMouse = e.Location

        ' Nothing is dragged when no element is active or when the active element is in key mode.
        If aktion = "" Or keyMouse = "key" Then
            Exit Sub
        End If
        ' Reverse of myMovePanel1 for an element not in newElement. Every "1" in the name becomes
        ' "2", and the "2" control is coloured YellowGreen, shown and made active while the "1"
        ' control is hidden.
        If newElement.IndexOfKey(aktion) = -1 Then

            Dim ak As String = aktion
            Dim ak1 As String = aktion
            ak1 = ak1.Replace("1", "2")
            aktion = ak1
            aktObj = ObjZO(ak1)
            aktObj.BackColor = Color.YellowGreen
            ObjZO(ak).Visible = False
            ObjZO(ak1).Visible = True

        ElseIf newElement.IndexOfKey(aktion) > -1 Then
            ' For elements already on the work pane, the position is written into their style list
            ' first, so the saved X and Y follow the mouse. The label then shows the coordinates
            ' and sits just below the control.
            ElementStyle(aktObj.Name).item("X") = e.X
            ElementStyle(aktObj.Name).item("Y") = e.Y


            aktObj.location = e.Location
            LabelZO(aktObj.Name).text = e.Location.ToString
            LabelZO(aktObj.Name).location = New Point(e.Location.X, e.Location.Y + aktObj.Height)
            Exit Sub

        End If


        aktObj.location = e.Location


    End Sub

    Private Sub SplitContainer1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseMove
    End Sub

    Private Sub ListBox1_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ListControlConvertEventArgs) Handles ListBox1.Format

    End Sub

    ''' <summary>
    ''' Handles Button_Vorschau and toggles between editor and preview: one click builds, shows and
    ''' saves the page, and the next click only hides the browser.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Vorschau.Click
        ' A page name is required because it becomes the HTML file name.
        If TextBox1.Text = "noch keines geladen" Or TextBox1.Text = "" Then
            MsgBox("Bitte geben Sie der Seite einen Namen.")
            TextBox1.Focus()

            Exit Sub


        End If

        If aktion <> "" Then
            aktion = ""
            aktObj = Nothing
            timer_focus.Enabled = False
        End If

        ' Child locations in an auto-scrolled panel shift with the scroll offset, so scrolling to
        ' the top makes them match their unscrolled positions before the page is built.
        SplitContainer1.Panel2.AutoScrollPosition = New Point(0, 0)

        If WebBrowser1.Visible = True Then
            WebBrowser1.Visible = False
            Button_Vorschau.Text = "Vorschau im Browser"
            Exit Sub
        End If

        Dim html2_saveFile As String = TextBox2.Text.Trim & "\cms\"
        ' Each level of the path is created in turn. For "C:\wamp\www\cms\", the loop builds
        ' prefixes such as "C:\", "C:\wamp\" and "C:\wamp\www\cms\" and creates those that are
        ' missing.
        Dim arrayDic() As String = html2_saveFile.Split("\")
        Dim dic As String = ""

        For Each b As String In arrayDic

            dic = dic & b & "\"
            Dim oDirInfo As New DirectoryInfo(dic)

            If oDirInfo.Exists = False Then
                oDirInfo.Create()
            End If
        Next


        Button_Vorschau.Text = "zum Editor"
        Dim website As String
        Using x As New class_vorschau_webbrowser1
            website = x.getWebseite
        End Using

        WebBrowser1.Visible = True
        WebBrowser1.BringToFront()
        WebBrowser1.DocumentText = website

        Dim html2_saveFile1 As String = html2_saveFile + TextBox1.Text + ".html"

        Using c As New class_save_read
            ' Before saving, the web root is cut out of the page text and backslashes become
            ' slashes, so C:\wamp\www\img\a.png is written as /img/a.png. The preview keeps the
            ' local paths.
            c.schreibeInternetSeite(html2_saveFile1, website.Replace(TextBox2.Text.Trim, "").Replace("\", "/"))
        End Using
        MsgBox("Webseite wurde unter '" & html2_saveFile1 & "' gespeichert.")


    End Sub

    ''' <summary>
    ''' While an element is active, the timer keeps giving it focus. When aktion is empty, the next
    ''' tick switches the timer off, which is how click state 4 and Klick_NULL stop it after
    ''' clearing aktion.
    ''' </summary>
    Private Sub timer_focus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_focus.Tick
        If aktion = "" Then
            timer_focus.Enabled = False
        Else
            aktObj.focus()
        End If

    End Sub

    ''' <summary>
    ''' Ends any selection and leaves preview mode before saving all data.
    ''' </summary>
    Private Sub Button1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If aktion <> "" Then
            aktion = ""
            aktObj = Nothing
            timer_focus.Enabled = False
        End If
        WebBrowser1.Visible = False
        Using c As New class_speicher_alle_daten
            c.speicher_alle_daten()
        End Using

    End Sub


    ''' <summary>
    ''' Clicking an entry in the project list loads that project.
    ''' </summary>
    Private Sub ListBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        Using c As New class_speicher_alle_daten
            c.lade_projekt()
        End Using

    End Sub

    ''' <summary>
    ''' Diagnostic listing of how many entries each per-element table holds.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ListBox1.Items.Clear()

        ListBox1.Items.Add("mLocation " & mLocation.Count.ToString)
        ListBox1.Items.Add("newElement " & newElement.Count.ToString)
        ListBox1.Items.Add("ElementStyle " & ElementStyle.Count.ToString)
        ListBox1.Items.Add("LabelZO " & LabelZO.Count.ToString)
        ListBox1.Items.Add("ObjZO " & ObjZO.Count.ToString)
        ListBox1.Items.Add("GruppeRadioButton " & GruppeRadioButton.Count.ToString)
        ListBox1.Items.Add("InhaltComboBox " & InhaltComboBox.Count.ToString)

    End Sub

    ''' <summary>
    ''' Puts back the stored text of each RichTextBox element in Gruppe that has an entry in
    ''' ablageText; click_Event runs this on each click.
    ''' </summary>
    Private Sub setOldText()
        For Each a As String In Gruppe.Keys
            If a.IndexOf("RichTextBox") > -1 And ablageText.Contains(a) Then
                ObjZO(a).text = (ablageText(a))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Advances the element's counter in Gruppe, created at 0 on first use, and acts on the new
    ''' value: 1 drags by mouse, 2 nudges by keys, 3 edits in the properties panel and 4 releases.
    ''' Values outside 1 to 4 match no case. State 4 removes the entry, so the next click starts
    ''' again at 1.
    ''' </summary>
    Public Sub click_Event(ByVal system As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If Gruppe.IndexOfKey(system.Name) = -1 Then
            Gruppe.Add(system.Name, 0)
        End If
        Gruppe(system.Name) += 1
        setOldText()
        Select Case Gruppe(system.Name)
            Case 1 ' anzeigen und bereit machen zum verschieben



                aktObj = ObjZO(system.Name)
                LabelZO(system.Name).BackColor = Color.Turquoise
                aktObj.BackColor = Color.Turquoise
                aktObj.BringToFront()
                aktion = system.Name
                keyMouse = "mouse"
                pannelEingabe.SendToBack()
                pannelEingabe.Visible = False
            Case 2 ' anzeigen und bereit machen, um per Key verschoben zu werden.
                ' Same test as in Form1_Load: the warning appears only while NumLock is off, and
                ' key mode is entered either way.
                If Control.IsKeyLocked(Keys.NumLock) = Nothing Then
                    Using c As New class_message_dialog
                        c.achtung("Bitte aktivieren Sie den NummernBlock mit der 'Num'-Taste." & vbCrLf & "Sonst ist die Funktion 'Verschieben mittels key' nicht möglich.")
                    End Using

                End If

                aktObj = ObjZO(system.Name)
                LabelZO(system.Name).BackColor = Color.Tan
                aktObj.BackColor = Color.Tan
                aktObj.BringToFront()
                aktion = system.Name

                keyMouse = "key"
                ' The focus timer keeps this control focused for as long as it is in key mode.
                timer_focus.Enabled = True

                pannelEingabe.SendToBack()
                pannelEingabe.Visible = False
            Case 3 ' setzen = Element=Fertig/Zusammengebaut. also alles bis auf textbox
                aktObj = ObjZO(system.Name)
                aktObj.BringToFront()
                LabelZO(system.Name).BackColor = Color.White

                ' Replaces the highlight with the colour from the stored ARGB integer, or with
                ' white when no BackColor was recorded.
                If ElementStyle(system.Name).Contains("BackColor") Then
                    aktObj.BackColor = Color.FromArgb(ElementStyle(system.Name).item("BackColor"))
                Else
                    aktObj.BackColor = Color.White
                End If


                aktion = system.Name
                keyMouse = "key"
                timer_focus.Enabled = False


                ' "Werte übernehmen" reruns click_Event for aktives_menue_sender.
                aktives_menue_sender = system
                ' The properties panel is filled for this element and then brought to the front.
                Using c As New class_panel_eigenschaften(system.Name)
                    c.beschreibePan()
                End Using


                pannelEingabe.BringToFront()
                pannelEingabe.Visible = True


            Case 4 '     = löschen element aus Verarbeitung
                aktObj = ObjZO(system.Name)
                aktObj.BringToFront()
                LabelZO(system.Name).BackColor = Color.White


                If ElementStyle(system.Name).Contains("BackColor") Then
                    aktObj.BackColor = Color.FromArgb(ElementStyle(system.Name).item("BackColor"))
                Else
                    aktObj.BackColor = Color.White
                End If


                ' Removing the entry resets the counter, and the empty aktion makes the next
                ' focus-timer tick switch the timer off.
                Gruppe.Remove(system.Name)
                aktObj = Nothing
                aktion = ""
                keyMouse = ""
                timer_focus.Enabled = True
                pannelEingabe.SendToBack()
                pannelEingabe.Visible = False

        End Select
        ' The position label is raised along with the active control, so it stays visible above
        ' other elements.
        If aktObj Is Nothing = False Then
            aktObj.BringToFront()

            LabelZO(aktion).BringToFront()
        End If
        ' A click changes a radio button's or check box's checked state, so the stored Checked
        ' value is written back.
        If system.Name.indexOf("RadioButton") > -1 Or system.Name.indexOf("CheckBox") > -1 Then
            ObjZO(system.Name).checked = ElementStyle(system.Name).item("Checked")
        End If

    End Sub
    Public Sub Klick_Mouse()
    End Sub
    ''' <summary>
    ''' Same effects as click state 2 for the element in aktion, without touching its counter;
    ''' aktion must name an element present in ObjZO and LabelZO.
    ''' </summary>
    Public Sub Klick_Klick()
        aktObj = ObjZO(aktion)

        LabelZO(aktion).BackColor = Color.Tan
        aktObj.BackColor = Color.Tan
        aktObj.BringToFront()

        keyMouse = "key"
        timer_focus.Enabled = True


    End Sub

    ''' <summary>
    ''' Same as click state 3 for the active element; aktObj and aktion must already be set.
    ''' </summary>
    Public Sub Klick_Edit()
        aktObj.BringToFront()

        keyMouse = "key"
        timer_focus.Enabled = False

        Using c As New class_panel_eigenschaften(aktion)
            c.beschreibePan()
        End Using
        pannelEingabe.BringToFront()
        pannelEingabe.Visible = True
    End Sub

    ''' <summary>
    ''' Same as click state 4 for the active element: restores its colour, drops its counter and
    ''' clears the selection.
    ''' </summary>
    Public Sub Klick_NULL()

        aktObj.BringToFront()

        LabelZO(aktion).BackColor = Color.White

        If ElementStyle(aktion).Contains("BackColor") Then
            aktObj.BackColor = Color.FromArgb(ElementStyle(aktion).item("BackColor"))
        Else
            aktObj.BackColor = Color.White
        End If

        Gruppe.Remove(aktion)
        aktObj = Nothing
        aktion = ""
        keyMouse = ""
        timer_focus.Enabled = True


        pannelEingabe.SendToBack()
        pannelEingabe.Visible = False

    End Sub


    ''' <summary>
    ''' Number-pad arrows nudge elements in key mode, while NumLock presses only update KeysNumLock.
    ''' </summary>
    Public Sub key_Event(ByVal system As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' KeysNumLock is toggled on every NumLock key, starting from the state read in
        ' Form1_Load; the warning is shown only when it goes from True to False.
        If KeysNumLock = True And e.KeyValue = Keys.NumLock Then
            Using c As New class_message_dialog
                c.achtung("Bitte aktivieren Sie den NummernBlock mit der 'Num'-Taste." & vbCrLf & "Sonst ist die Funktion 'Verschieben mittels key' nicht möglich.")
            End Using
            KeysNumLock = False
        ElseIf KeysNumLock = False And e.KeyValue = Keys.NumLock Then
            KeysNumLock = True
        ElseIf aktObj Is Nothing Or keyMouse = "mouse" Then

            ' With no active element, or in mouse mode, other keys are ignored.
            Exit Sub
        Else
            ' Any exception during a move, such as a name missing from ObjZO or LabelZO, is
            ' swallowed and the key has no further effect.
            Try
                ' The label first shows the position before the move; the loop below overwrites it
                ' with the new one.
                LabelZO(aktObj.name).Text = aktObj.Location.ToString
                ' Each arrow moves every element that has an entry in Gruppe, not only aktObj, by
                ' one pixel: 6 right, 8 up, 4 left, 2 down. Each label moves with its element and
                ' shows the new location, so (100, 50) becomes (101, 50) on 6.
                Select Case e.KeyValue
                    Case Keys.NumPad6
                        Dim ii As Object
                        For Each ss As String In Gruppe.Keys
                            ii = ObjZO(ss)
                            ii.Location = New Point(ii.Location.X + 1, ii.Location.Y)

                            LabelZO(ii.name).Location = New Point(LabelZO(ii.name).Location.X + 1, LabelZO(ii.name).Location.Y)
                            LabelZO(ii.name).text = ii.Location.ToString

                            ' RichTextBox elements get their stored text reset on each step,
                            ' undoing any change made to their text.
                            If ss.IndexOf("RichTextBox") > -1 Then
                                ii.text = ablageText(ss)
                            End If
                        Next


                    Case Keys.NumPad8
                        Dim ii As Object
                        For Each ss As String In Gruppe.Keys
                            ii = ObjZO(ss)
                            ii.Location = New Point(ii.Location.X, ii.Location.Y - 1)
                            LabelZO(ii.name).Location = New Point(LabelZO(ii.name).Location.X, LabelZO(ii.name).Location.Y - 1)
                            LabelZO(ii.name).text = ii.Location.ToString

                            If ss.IndexOf("RichTextBox") > -1 Then
                                ii.text = ablageText(ss)
                            End If
                        Next

                    Case Keys.NumPad4
                        Dim ii As Object
                        For Each ss As String In Gruppe.Keys
                            ii = ObjZO(ss)
                            ii.Location = New Point(ii.Location.X - 1, ii.Location.Y)
                            LabelZO(ii.name).Location = New Point(LabelZO(ii.name).Location.X - 1, LabelZO(ii.name).Location.Y)
                            LabelZO(ii.name).text = ii.Location.ToString

                            If ss.IndexOf("RichTextBox") > -1 Then
                                ii.text = ablageText(ss)
                            End If
                        Next


                    Case Keys.NumPad2
                        Dim ii As Object
                        For Each ss As String In Gruppe.Keys
                            ii = ObjZO(ss)
                            ii.Location = New Point(ii.Location.X, ii.Location.Y + 1)
                            LabelZO(ii.name).Location = New Point(LabelZO(ii.name).Location.X, LabelZO(ii.name).Location.Y + 1)
                            LabelZO(ii.name).text = ii.Location.ToString

                            If ss.IndexOf("RichTextBox") > -1 Then
                                ii.text = ablageText(ss)
                            End If
                        Next
                End Select

            Catch ex As Exception
            End Try

            Exit Sub

        End If

    End Sub


    ''' <summary>
    ''' Counter 2 plus one from click_Event gives state 3, editing in the properties panel.
    ''' </summary>
    Private Sub ÄndernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÄndernToolStripMenuItem.Click

        If Gruppe.IndexOfKey(aktives_menue_sender.Name) = -1 Then
            Gruppe.Add(aktives_menue_sender.Name, 0)
        End If
        Gruppe(aktives_menue_sender.Name) = 2


        click_Event(aktives_menue_sender, aktives_menue_e)


    End Sub
    ''' <summary>
    ''' Deletes the element that opened the context menu, after a yes/no question.
    ''' </summary>
    Private Sub LöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LöschenToolStripMenuItem.Click

        If aktion <> "" Then
            aktion = ""
            aktObj = Nothing
            timer_focus.Enabled = False
        End If


        Dim antwort As Integer
        Using c As New class_message_dialog
            antwort = c.frage_ja_nein("Wollen Sie das Element '" & aktives_menue_sender.Name & "' tatsächlich löschen.")
        End Using

        If antwort = MsgBoxResult.No Then
            Exit Sub
        End If

        ' While the properties panel is open, it is closed by running click state 4 (counter 3
        ' plus one) for the element.
        If pannelEingabe.Visible = True Then
            If Gruppe.IndexOfKey(aktives_menue_sender.Name) = -1 Then
                Gruppe.Add(aktives_menue_sender.Name, 0)
            End If
            Gruppe(aktives_menue_sender.Name) = 3

            click_Event(aktives_menue_sender, aktives_menue_e)
        End If

        If SplitContainer1.Panel2.Controls.IndexOfKey(aktives_menue_sender.Name) > -1 Then
            SplitContainer1.Panel2.Controls.RemoveByKey(aktives_menue_sender.Name)
        End If

        ' The label's control name is read from LabelZO, so this must happen before the LabelZO
        ' entry is removed below.
        If SplitContainer1.Panel2.Controls.IndexOfKey(LabelZO(aktives_menue_sender.Name).Name) > -1 Then
            SplitContainer1.Panel2.Controls.RemoveByKey(LabelZO(aktives_menue_sender.Name).Name)

        End If


        ' The element's key is then dropped from each table, with each removal guarded by
        ' Contains.
        If LabelZO.Contains(aktives_menue_sender.Name) Then
            LabelZO.Remove(aktives_menue_sender.Name)
        End If

        If ElementStyle.Contains(aktives_menue_sender.Name) Then
            ElementStyle.Remove(aktives_menue_sender.Name)
        End If


        If newElement.Contains(aktives_menue_sender.Name) Then
            newElement.Remove(aktives_menue_sender.Name)
        End If


        If GruppeRadioButton.Contains(aktives_menue_sender.Name) Then
            GruppeRadioButton.Remove(aktives_menue_sender.Name)
        End If
        If InhaltComboBox.Contains(aktives_menue_sender.Name) Then
            InhaltComboBox.Remove(aktives_menue_sender.Name)
        End If
        If Gruppe.Contains(aktives_menue_sender.Name) Then
            Gruppe.Remove(aktives_menue_sender.Name)
        End If
        If ObjZO.Contains(aktives_menue_sender.Name) Then
            ObjZO.Remove(aktives_menue_sender.Name)
        End If


    End Sub


    ''' <summary>
    ''' Counter 0 plus one gives state 1, dragging by mouse.
    ''' </summary>
    Private Sub VerschiebenPerMouseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerschiebenPerMouseToolStripMenuItem.Click

        If Gruppe.IndexOfKey(aktives_menue_sender.Name) = -1 Then
            Gruppe.Add(aktives_menue_sender.Name, 0)
        End If
        Gruppe(aktives_menue_sender.Name) = 0


        click_Event(aktives_menue_sender, aktives_menue_e)

    End Sub

    ''' <summary>
    ''' Counter 1 plus one gives state 2, moving by keys.
    ''' </summary>
    Private Sub VerschiebenPerTastenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerschiebenPerTastenToolStripMenuItem.Click
        If Gruppe.IndexOfKey(aktives_menue_sender.Name) = -1 Then
            Gruppe.Add(aktives_menue_sender.Name, 0)
        End If
        Gruppe(aktives_menue_sender.Name) = 1


        click_Event(aktives_menue_sender, aktives_menue_e)
    End Sub


    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox1.TextAlign = HorizontalAlignment.Right

    End Sub

    ''' <summary>
    ''' Logs the selected index to the hidden ListBox1; a right click on a selected entry opens the
    ''' delete menu at the cursor.
    ''' </summary>
    Private Sub ListBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDown
        If ListBox2.SelectedIndex > -1 Then
            ListBox1.Items.Add(ListBox2.SelectedIndex.ToString)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right And ListBox2.SelectedIndex > -1 Then
            Dim p As Point
            p.X = Cursor.Position.X
            p.Y = Cursor.Position.Y
            loeschen_listbox.Show(p)
        End If

    End Sub

    ''' <summary>
    ''' Deletes a saved project after confirmation.
    ''' </summary>
    Private Sub LöschenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LöschenToolStripMenuItem1.Click

        Dim listitem As String = (ListBox2.Items(ListBox2.SelectedIndex).ToString)
        ' The project name is what follows the second space of the list entry. Its file is
        ' "<name>.code" next to the executable.
        Dim arrString() As String = listitem.Split(" ".ToCharArray, 3)
        ' Split into at most three parts, "1 x My Page" yields "My Page" with its spaces kept. If
        ' that is the page currently open, confirming also clears the work pane; otherwise only
        ' deleting the entry is confirmed.
        If TextBox1.Text = arrString(2) Then ' wenn element aus arbeitsfläche in sourceCode gespeichert
            Dim frage As Integer

            Using c As New class_message_dialog
                frage = c.frage_ja_nein("Wollen Sie die aktuellen Elemente auf der Arbeitsfläche tatsächlich löschen?")
            End Using
            If frage = MsgBoxResult.No Then
                Exit Sub
            End If
            Using c As New class_speicher_alle_daten
                c.loeschen_Eintraege_Arbeitsflaeche()
            End Using


        Else

            Dim antwort As Integer
            Using c As New class_message_dialog
                antwort = c.frage_ja_nein("Wollen Sie den Eintrag '" & ListBox2.Items(ListBox2.SelectedIndex).ToString & "' tatsächlich löschen?")
            End Using

            If antwort = MsgBoxResult.No Then
                Exit Sub
            End If
        End If


        ' The file is deleted only if it exists, and the source files are loaded again afterwards.
        Dim lastpos As String = Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\" & arrString(2) & ".code"
        Dim fi As New FileInfo(lastpos)
        If fi.Exists = True Then
            fi.Delete()
        End If
        Using c As New class_speicher_alle_daten
            c.LadeAlleSourceCodeDateien()
        End Using


    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Using c As New class_speicher_alle_daten
            c.loeschen_Eintraege_Arbeitsflaeche()
        End Using


    End Sub

    ''' <summary>
    ''' Stops the focus timer so that typing the page name is not interrupted by focus moving back
    ''' to the active element.
    ''' </summary>
    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        timer_focus.Enabled = False

    End Sub

    ''' <summary>
    ''' Counter 3 plus one gives state 4, releasing the element where it is.
    ''' </summary>
    Private Sub HierPlatzierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HierPlatzierenToolStripMenuItem.Click
        If Gruppe.IndexOfKey(aktives_menue_sender.Name) = -1 Then
            Gruppe.Add(aktives_menue_sender.Name, 0)
        End If
        Gruppe(aktives_menue_sender.Name) = 3

        click_Event(aktives_menue_sender, aktives_menue_e)


    End Sub

    ''' <summary>
    ''' Shows or hides every position label according to the check box.
    ''' </summary>
    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        Dim visi As Boolean = True
        If CheckBox3.Checked = True Then
            visi = True
        Else
            visi = False
        End If

        For Each a As String In LabelZO.Keys
            LabelZO(a).Visible = visi
        Next

    End Sub

    ''' <summary>
    ''' Repeats the check that Form1_Load runs once at start.
    ''' </summary>
    Private Sub timer_ip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_ip.Tick
        Using c As New class_checkip
            c.checkip()
        End Using
    End Sub

    ''' <summary>
    ''' Refreshes ListBox1 with every entry of id.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ListBox1.Items.Clear()
        For Each a As String In id.Keys
            ListBox1.Items.Add(a & " " & id(a))
        Next
    End Sub

    ''' <summary>
    ''' Lets the user choose the web directory, which is written into TextBox2.
    ''' </summary>
    Private Sub Button2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Using c As New class_FolderDialog
            c.holePfad(TextBox2)
        End Using
    End Sub
End Class
