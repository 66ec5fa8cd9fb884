''' <summary>
''' One test for each task the README lists, in its order, then the rules and error paths they rest on.
''' Harness runs them in this order on the program's Form1.
''' </summary>
Public Class Tests

    ''' <summary>
    ''' Start runs first and without Leeren, so it sees the window exactly as Main left it after
    ''' Show. At that point the only saved project is the "vorher" file that Main wrote, and only
    ''' boxes caught by Harness's timer are in Meldungen.
    ''' </summary>
    Public Shared Sub Start()
        Pruefe(Form1.Visible And Form1.Text = "ixriro_SimpleCMS", "the window is open")
        ' The check passes either when NumLock is on or when a captured box text mentions
        ' "NummernBlock", so it holds whatever the key state of the machine is.
        Pruefe(Control.IsKeyLocked(Keys.NumLock) Or Meldungen.Any(Function(m) m.Contains("NummernBlock")), "NumLock is asked for")
        Pruefe(Form1.GB.Text = "Elemente", "the Elemente box")
        ' Each kind has two fixed ObjZO entries: kind & "1" is the visible palette item in Panel1
        ' inside GB, and kind & "2" is a hidden twin on the canvas. For "Label" these are "Label1"
        ' and "Label2".
        For Each kind In Kinds
            Dim item As Control = Form1.ObjZO(kind & "1")
            Pruefe(item.Parent Is Form1.SplitContainer1.Panel1 And item.Visible And item.Text = kind And Form1.GB.Bounds.Contains(item.Bounds), kind & " in the Elemente box")
            Pruefe(Form1.ObjZO(kind & "2").Parent Is Form1.SplitContainer1.Panel2 And Not Form1.ObjZO(kind & "2").Visible, kind & " twin hidden on the canvas")
        Next
        Pruefe(Form1.TextBox1.Text = "noch keines geladen", "no project name")
        ' Each entry is date, time, a space, then the name. Waehle finds projects by the trailing
        ' " " & name, so this layout is what the later tests rely on.
        Pruefe(Form1.ListBox2.Items.Count = 1 AndAlso Text.RegularExpressions.Regex.IsMatch(Form1.ListBox2.Items(0), "^\d\d\.\d\d\.\d{4} \d\d:\d\d:\d\d vorher$"), "saved projects listed as <date> <time> <name>")
        Pruefe(Form1.Button_Vorschau.Text = "Vorschau im Browser" And Form1.Button1.Text = "Projekt speichern" And Form1.Button4.Text = "Arbeitsfläche leeren", "the buttons")
        Pruefe(Form1.CheckBox3.Text = "Postion anzeigen" And Form1.CheckBox3.Checked, "the position check box")
        Pruefe(Form1.SplitContainer1.Panel2.BackColor = Color.White, "the white canvas")
        Pruefe(Form1.Label9.Text = "0", "the trial check lets the program go on")
    End Sub

    ''' <summary>
    ''' Places one element of each kind in a row at y 40. The expected name is kind &amp; "_" &amp;
    ''' elemCounter, read before placing. Setze looks up elemCounter - 1 after placing, so the
    ''' counter must rise by exactly one per element. Example: with the counter at 3, the expected
    ''' name is "Label_3", the counter becomes 4, and Setze returns "Label_3".
    ''' </summary>
    Public Shared Sub Place()
        Dim x = 10
        For Each kind In Kinds
            Dim name = kind & "_" & Form1.elemCounter
            Dim element = Setze(kind, x, 40)
            Pruefe(element IsNot Nothing AndAlso element.GetType().Name = kind And element.Name = name, kind & " placed as " & name)
            Pruefe(element.Parent Is Form1.SplitContainer1.Panel2 And element.Location = New Point(x, 40), name & " at the mouse position")
            Pruefe(Form1.newElement.Contains(name) And Form1.ElementStyle.Contains(name), name & " registered")
            Dim l As Label = Form1.LabelZO(name)
            ' The position label sits directly below its element and shows the placing point. For
            ' an element of height h placed at (10, 40), the label is at (10, 40 + h) with the
            ' text "{X=10,Y=40}".
            Pruefe(l.Parent Is Form1.SplitContainer1.Panel2 And l.Location = New Point(x, 40 + element.Height) And l.Text = "{X=" & x & ",Y=40}", name & " position label")
            If kind = "PictureBox" Then Pruefe(CType(element, PictureBox).Image IsNot Nothing, "placeholder picture")
            ' A step of 90 px keeps the eight elements apart, at x 10, 100, 190 and so on up to
            ' 640.
            x += 90
        Next
    End Sub

    ''' <summary>
    ''' "Verschieben per Mouse" holds the element, so a MouseMove on the canvas carries it along
    ''' with its label. "Hier platzieren" releases it, after which canvas moves must leave it where
    ''' it is.
    ''' </summary>
    Public Shared Sub MoveByMouse()
        Dim element = Setze("Button", 50, 50)
        Menue(element, Form1.VerschiebenPerMouseToolStripMenuItem)
        Ereignis(Form1.SplitContainer1.Panel2, "MouseMove", Maus(MouseButtons.None, 120, 80))
        Pruefe(element.Location = New Point(120, 80) And Form1.LabelZO(element.Name).Location = New Point(120, 80 + element.Height), "element and label follow the mouse")
        ' ElementStyle is keyed first by the element name, then by the property name. The new
        ' position must be written there, not only onto the control.
        Pruefe(Form1.ElementStyle(element.Name)("X") = 120 And Form1.ElementStyle(element.Name)("Y") = 80, "position stored")
        Menue(element, Form1.HierPlatzierenToolStripMenuItem)
        Ereignis(Form1.SplitContainer1.Panel2, "MouseMove", Maus(MouseButtons.None, 200, 200))
        Pruefe(element.Location = New Point(120, 80), "the placed element stays")
    End Sub

    ''' <summary>
    ''' Both elements are held, but the keys go to b alone, so a keypad move must act on every held
    ''' element. Worked through: NumPad6 twice gives x + 2 and NumPad4 once gives x - 1. NumPad2
    ''' three times and NumPad8 once give y + 2. So (50,50) becomes (51,52), and (150,50) becomes
    ''' (151,52).
    ''' </summary>
    Public Shared Sub MoveByKeypad()
        Dim a = Setze("Label", 50, 50), b = Setze("TextBox", 150, 50)
        Menue(a, Form1.VerschiebenPerTastenToolStripMenuItem)
        Menue(b, Form1.VerschiebenPerTastenToolStripMenuItem)
        For Each taste In {Keys.NumPad6, Keys.NumPad6, Keys.NumPad2, Keys.NumPad4, Keys.NumPad2, Keys.NumPad8, Keys.NumPad2}
            Ereignis(b, "KeyDown", New KeyEventArgs(taste))
        Next
        Pruefe(a.Location = New Point(51, 52) And b.Location = New Point(151, 52), "both held elements moved: " & a.Location.ToString & b.Location.ToString)
        Pruefe(Form1.LabelZO(b.Name).Location = New Point(151, 52 + b.Height) And Form1.LabelZO(b.Name).Text = "{X=151,Y=52}", "the label follows")
        ' Releases both elements so that neither stays held after the test.
        Menue(a, Form1.HierPlatzierenToolStripMenuItem)
        Menue(b, Form1.HierPlatzierenToolStripMenuItem)
    End Sub

    ''' <summary>
    ''' The project name is set before the panel opens, because storing the values also saves the
    ''' project, and the final check reads Datei("bearbeitet").
    ''' </summary>
    Public Shared Sub EditProperties()
        Dim element = Setze("Label", 30, 30)
        Form1.TextBox1.Text = "bearbeitet"
        Menue(element, Form1.ÄndernToolStripMenuItem)
        Pruefe(Form1.pannelEingabe.Visible, "the panel opens")
        Feld("Text").Text = "Hallo"
        Feld("Width").Text = "90"
        ' The "Links" button must set MiddleLeft on the element at once, before anything is
        ' stored.
        Klick(Knopf("Links"))
        Pruefe(element.Text = "Hallo" And element.Width = 90 And CType(element, Label).TextAlign = ContentAlignment.MiddleLeft, "the element shows the values")
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        Dim stil = Form1.ElementStyle(element.Name)
        Pruefe(stil("Text") = "Hallo" And stil("Width") = "90" And stil("TextAlign") = ContentAlignment.MiddleLeft, "the values are stored")
        Pruefe(Not Form1.pannelEingabe.Visible, "the panel closes")
        ' The saved line holds the fields as |Name:Value|, in the same form Main writes for
        ' "vorher".
        Pruefe(File.ReadAllText(Datei("bearbeitet")).Contains("|Text:Hallo|"), "the project is saved")
    End Sub

    ''' <summary>
    ''' While held, an element is Turquoise. On release it goes back to Red, its label to White,
    ''' aktion is emptied, and the element leaves Gruppe.
    ''' </summary>
    Public Shared Sub Release()
        Dim element = Setze("Label", 10, 10)
        Menue(element, Form1.VerschiebenPerMouseToolStripMenuItem)
        Pruefe(element.BackColor = Color.Turquoise, "held")
        Menue(element, Form1.HierPlatzierenToolStripMenuItem)
        Pruefe(element.BackColor.ToArgb = Color.Red.ToArgb And Form1.LabelZO(element.Name).BackColor = Color.White, "its colours are back")
        Pruefe(Form1.aktion = "" And Not Form1.Gruppe.Contains(element.Name) And element.Location = New Point(10, 10), "released in place")
        ' The right MouseDown that opens the menu must not pick the element up. The move to
        ' (300,300) before "Hier platzieren" must therefore leave it at (10,10).
        Rechtsklick(element)
        Ereignis(Form1.SplitContainer1.Panel2, "MouseMove", Maus(MouseButtons.None, 300, 300))
        Form1.HierPlatzierenToolStripMenuItem.PerformClick()
        Pruefe(element.Location = New Point(10, 10), "a right click does not pick the element up on the way to the menu")
    End Sub

    ''' <summary>
    ''' Antwort decides how Harness's timer answers the confirmation box, first No and then Yes.
    ''' </summary>
    Public Shared Sub DeleteElement()
        Dim a = Setze("Button", 10, 10), b = Setze("Label", 100, 10)
        Antwort = "No"
        Menue(b, Form1.LöschenToolStripMenuItem)
        Pruefe(b.Parent IsNot Nothing And Form1.ObjZO.Contains(b.Name), "kept on No")
        Antwort = "Yes"
        ' b is held by keypad before it is deleted, so the delete must also remove it from Gruppe,
        ' which is checked among the five collections below.
        Menue(b, Form1.VerschiebenPerTastenToolStripMenuItem)
        Menue(b, Form1.LöschenToolStripMenuItem)
        Pruefe(Form1.SplitContainer1.Panel2.Controls.Find(b.Name, False).Length = 0, "element and label leave the canvas")
        For Each liste In {Form1.ObjZO, Form1.LabelZO, Form1.ElementStyle, Form1.newElement, Form1.Gruppe}
            Pruefe(Not liste.Contains(b.Name), "gone from every list")
        Next
        ' Clearing after a delete must show no box starting with "fehler" and must detach the
        ' remaining element a.
        Klick(Form1.Button4)
        Pruefe(Not Meldungen.Any(Function(m) m.StartsWith("fehler")) And a.Parent Is Nothing, "the canvas clears after a delete")
    End Sub

    Public Shared Sub SaveProject()
        Setze("Button", 10, 10)
        Setze("Label", 100, 10)
        ' Both the default text and an empty name must be refused without writing any file.
        For Each name In {"noch keines geladen", ""}
            Form1.TextBox1.Text = name
            Klick(Form1.Button1)
            Pruefe(Meldungen.Last.StartsWith("Wenn Sie neu speichern") And Not File.Exists(Datei(name)), "no name refused")
        Next
        Form1.TextBox1.Text = "gespeichert"
        Klick(Form1.Button1)
        ' Blank lines are dropped, so a trailing line break does not count as an element.
        Dim zeilen = File.ReadAllLines(Datei("gespeichert")).Where(Function(z) z <> "").ToArray()
        Pruefe(zeilen.Length = 2 AndAlso zeilen(0).StartsWith("Button_") And zeilen(1).StartsWith("Label_"), "one line per element")
        Pruefe(Form1.ListBox2.Items.Cast(Of String).Any(Function(i) i.EndsWith(" gespeichert")), "the project is listed")
        ' "version.2" checks that the listed name is not cut off at its dot.
        Form1.TextBox1.Text = "version.2"
        Klick(Form1.Button1)
        Pruefe(Form1.ListBox2.Items.Cast(Of String).Any(Function(i) i.EndsWith(" version.2")), "a name with a dot is listed whole")
        ' voll.code becomes a symbolic link to /dev/full, where every write fails with a full-disk
        ' error, so saving must report an error. The link is removed right after the save.
        Process.Start("ln", "-s /dev/full """ & Datei("voll") & """").WaitForExit()
        Form1.TextBox1.Text = "voll"
        Dim gemeldet = Meldungen.Count
        Klick(Form1.Button1)
        File.Delete(Datei("voll"))
        Pruefe(Meldungen.Count > gemeldet, "a failed write is reported")
        ' After the canvas is emptied, saving must be refused because there are no elements.
        Klick(Form1.Button4)
        Form1.TextBox1.Text = "leer"
        Klick(Form1.Button1)
        Pruefe(Meldungen.Last = "Sie haben keine Elemente ausgewählt." And Not File.Exists(Datei("leer")), "no elements refused")
    End Sub

    ''' <summary>
    ''' Each kind gets its own x and a y of 60 + i, so every element has a distinct place. The
    ''' PictureBox, at index 4, sits at (370,64).
    ''' </summary>
    Public Shared Sub LoadProject()
        Dim vorher As New List(Of Control)
        For i = 0 To Kinds.Length - 1
            vorher.Add(Setze(Kinds(i), 10 + 90 * i, 60 + i))
        Next
        Form1.TextBox1.Text = "geladen"
        ' The save runs under en-US and the load under the restored machine culture, so places,
        ' sizes and fonts must survive the change of culture.
        Dim kultur = Globalization.CultureInfo.CurrentCulture
        Globalization.CultureInfo.CurrentCulture = New Globalization.CultureInfo("en-US")
        Klick(Form1.Button1)
        Globalization.CultureInfo.CurrentCulture = kultur
        Waehle("geladen")
        ' Answering No to the load prompt must leave the very same control objects in ObjZO.
        Antwort = "No"
        Klick(Form1.ListBox2)
        Pruefe(vorher.All(Function(c) Form1.ObjZO(c.Name) Is c), "the canvas stays on No")
        Antwort = "Yes"
        Klick(Form1.ListBox2)
        ' Names with "_" are the placed elements and their labels: eight of each, 16 in all.
        ' Palette items such as "Button1" have no underscore.
        Pruefe(Form1.SplitContainer1.Panel2.Controls.Cast(Of Control).Count(Function(c) c.Name.Contains("_")) = 2 * Kinds.Length, "exactly the loaded elements and labels")
        For Each alt In vorher
            Dim neu As Control = Form1.ObjZO(alt.Name)
            ' Each rebuilt element must be a new object of the same type, but with the old
            ' element's name, parent and bounds.
            Pruefe(neu IsNot Nothing AndAlso neu IsNot alt And neu.GetType() Is alt.GetType() And neu.Parent Is Form1.SplitContainer1.Panel2, alt.Name & " rebuilt")
            Pruefe(neu.Bounds = alt.Bounds, alt.Name & " place and size")
            If TypeOf alt Is PictureBox Then
                Pruefe(CType(neu, PictureBox).Image IsNot Nothing, "the placeholder picture")
                Continue For
            End If
            Pruefe(neu.BackColor.ToArgb = alt.BackColor.ToArgb And neu.ForeColor.ToArgb = alt.ForeColor.ToArgb, alt.Name & " colours")
            Pruefe(neu.Font.Name = alt.Font.Name And neu.Font.Size = alt.Font.Size, alt.Name & " font")
            ' ComboBox text is not compared. CheckBox and RadioButton must come back checked.
            If TypeOf alt IsNot ComboBox Then Pruefe(neu.Text = alt.Text, alt.Name & " text")
            If TypeOf alt Is Label Or TypeOf alt Is Button Or TypeOf alt Is TextBox Then Pruefe(CallByName(neu, "TextAlign", CallType.Get) = CallByName(alt, "TextAlign", CallType.Get), alt.Name & " alignment")
            If TypeOf alt Is CheckBox Or TypeOf alt Is RadioButton Then Pruefe(CallByName(neu, "Checked", CallType.Get), alt.Name & " checked")
        Next
    End Sub

    ''' <summary>
    ''' Four projects are saved, and "offen" is saved last, so it stays the open project named in
    ''' TextBox1 while the other projects are deleted from the list's menu.
    ''' </summary>
    Public Shared Sub DeleteSavedProject()
        Setze("Button", 10, 10)
        For Each name In {"anderes", "mein", "mein projekt", "offen"}
            Form1.TextBox1.Text = name
            Klick(Form1.Button1)
        Next
        Waehle("anderes")
        Form1.LöschenToolStripMenuItem1.PerformClick()
        Pruefe(Not File.Exists(Datei("anderes")) And Not Form1.ListBox2.Items.Cast(Of String).Any(Function(i) i.EndsWith(" anderes")), "the file goes and the list is read again")
        ' Deleting a project other than the open one must leave the one Button on the canvas.
        Pruefe(Form1.newElement.Count = 1, "another project leaves the canvas")
        Waehle("mein projekt")
        Form1.LöschenToolStripMenuItem1.PerformClick()
        ' With both "mein" and "mein projekt" saved, deleting must use the whole listed name, so
        ' "mein" survives.
        Pruefe(File.Exists(Datei("mein")) And Not File.Exists(Datei("mein projekt")), "a name with a space deletes its own file")
        Waehle("offen")
        Form1.LöschenToolStripMenuItem1.PerformClick()
        ' Deleting the open project must also empty the canvas.
        Pruefe(Not File.Exists(Datei("offen")) And Form1.newElement.Count = 0, "the open project clears the canvas too")
    End Sub

    Public Shared Sub PreviewAndExport()
        Dim knopf = Setze("Button", 30, 40)
        ' A font size of 10.5 makes the export write a fractional size, which the last check
        ' expects with a decimal point.
        knopf.Font = New Font(knopf.Font.FontFamily, 10.5F)
        Bild(Setze("PictureBox", 100, 40))
        Klick(Form1.Button_Vorschau)
        Pruefe(Meldungen.Last = "Bitte geben Sie der Seite einen Namen." And Not Form1.WebBrowser1.Visible, "no name refused")
        Form1.TextBox1.Text = "seite"
        Klick(Form1.Button_Vorschau)
        Dim seite = File.ReadAllText(Path.Combine(Webverzeichnis, "cms", "seite.html"))
        ' The Button becomes an input of type button whose name and id are both the element name.
        ' Its style must start with absolute position, red background (#FF0000) and black text.
        Pruefe(seite.Contains("<input onclick=""aktion(this);"" type='button' name='" & knopf.Name & "' id='" & knopf.Name & "' value='Button' style='position:absolute;background-color:#FF0000;color:#000000;"), "the button is a form element")
        ' The style properties follow in alphabetical order, with the Button's size of 23 by 75 px
        ' and its place at left 30, top 40.
        Pruefe(seite.Contains("height:23px;left:30px;text-align:center;top:40px;width:75px;'>"), "placed absolutely")
        ' The picture's path is written relative to the web root, so www/bilder/bild.png becomes
        ' /bilder/bild.png.
        Pruefe(seite.Contains(" src='/bilder/bild.png' />"), "the picture below the web root")
        Pruefe(Meldungen.Last.EndsWith("seite.html' gespeichert."), "says where it was saved")
        Pruefe(Form1.Button_Vorschau.Text = "zum Editor" And Form1.WebBrowser1.Visible, "the preview is shown")
        ' A second click on the same button leaves the preview and returns to the editor.
        Klick(Form1.Button_Vorschau)
        Pruefe(Form1.Button_Vorschau.Text = "Vorschau im Browser" And Not Form1.WebBrowser1.Visible, "back to the editor")
        Pruefe(seite.Contains("font-size:10.5px;"), "a fractional font size with a decimal point")
    End Sub

    ''' <summary>
    ''' Clearing must remove every placed element from the canvas and from all five collections,
    ''' InhaltComboBox included. ObjZO must still hold the 16 palette entries.
    ''' </summary>
    Public Shared Sub ClearCanvas()
        For i = 0 To Kinds.Length - 1
            Setze(Kinds(i), 10 + 90 * i, 10)
        Next
        Klick(Form1.Button4)
        Pruefe(Not Form1.SplitContainer1.Panel2.Controls.Cast(Of Control).Any(Function(c) c.Name.Contains("_")), "nothing placed on the canvas")
        For Each liste In {Form1.ObjZO, Form1.LabelZO, Form1.ElementStyle, Form1.newElement, Form1.InhaltComboBox}
            Pruefe(Not liste.Keys.Cast(Of String).Any(Function(k) k.Contains("_")), "nothing placed in the lists")
        Next
        Pruefe(Form1.ObjZO.Count = 2 * Kinds.Length, "the Elemente box stays")
    End Sub

    ''' <summary>
    ''' Unchecking the box must hide the labels that already exist and also those of elements placed
    ''' afterwards.
    ''' </summary>
    Public Shared Sub PositionLabels()
        Dim a = Setze("Button", 10, 10)
        Klick(Form1.CheckBox3)
        Dim b = Setze("Label", 100, 10)
        Pruefe(Not Form1.CheckBox3.Checked And Not Form1.LabelZO(a.Name).Visible And Not Form1.LabelZO(b.Name).Visible, "hidden")
        Klick(Form1.CheckBox3)
        Pruefe(Form1.LabelZO(a.Name).Visible And Form1.LabelZO(b.Name).Visible, "shown")
    End Sub

    ''' <summary>
    ''' klicke raises Click and then a left MouseClick, as a real click does. Successive clicks walk
    ''' through four stages: mouse hold, keypad hold, the panel, release. Checked must stay true
    ''' through every stage.
    ''' </summary>
    Public Shared Sub ClicksWalkTheStages()
        Form1.TextBox1.Text = "geklickt"
        Dim klicke = Sub(c As Control)
                         Klick(c)
                         Ereignis(c, "MouseClick", Maus(MouseButtons.Left, 2, 2))
                     End Sub
        Dim element As CheckBox = Setze("CheckBox", 10, 10)
        klicke(element)
        Pruefe(element.BackColor = Color.Turquoise And Form1.keyMouse = "mouse" And element.Checked, "1: move by mouse")
        klicke(element)
        Pruefe(element.BackColor = Color.Tan And Form1.keyMouse = "key" And element.Checked, "2: move by keypad")
        klicke(element)
        Pruefe(Form1.pannelEingabe.Visible And element.BackColor.ToArgb = Color.Red.ToArgb And element.Checked, "3: the panel")
        klicke(element)
        Pruefe(Not Form1.pannelEingabe.Visible And Form1.aktion = "" And element.Checked, "4: released")
        ' Three more clicks bring the element back to stage 3, so the test can store from a panel
        ' opened by clicks alone.
        klicke(element)
        klicke(element)
        klicke(element)
        Feld("Text").Text = "geklickt"
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        Pruefe(Not Form1.pannelEingabe.Visible And Form1.ElementStyle(element.Name)("Text") = "geklickt" And File.Exists(Datei("geklickt")), "the panel opened by clicks saves and closes")
        ' Loading rebuilds the element as a new object, so it is fetched again through ObjZO by
        ' its name.
        Waehle("geklickt")
        Klick(Form1.ListBox2)
        ' A right MouseClick with no Click must not start stage 1.
        Ereignis(Form1.ObjZO(element.Name), "MouseClick", Maus(MouseButtons.Right, 2, 2))
        Pruefe(Form1.ObjZO(element.Name).BackColor <> Color.Turquoise, "a right click is no click")
        klicke(Form1.ObjZO(element.Name))
        Pruefe(Form1.ObjZO(element.Name).BackColor = Color.Turquoise, "a loaded element takes clicks")
    End Sub

    ''' <summary>
    ''' An id is checked when its box loses focus. Form1.id maps each id taken to the name of its
    ''' element.
    ''' </summary>
    Public Shared Sub IdMustBeUniqueAndSet()
        Dim a = Setze("Button", 10, 10), b = Setze("Button", 100, 10)
        Menue(a, Form1.ÄndernToolStripMenuItem)
        Feld("id").Text = "eins"
        Ereignis(Feld("id"), "LostFocus", EventArgs.Empty)
        Pruefe(Form1.id("eins") = a.Name, "a new id is taken")
        Menue(b, Form1.ÄndernToolStripMenuItem)
        Feld("id").Text = "eins"
        Ereignis(Feld("id"), "LostFocus", EventArgs.Empty)
        ' A taken id must be refused and its box emptied. A second LostFocus on the now empty box
        ' must give the empty-id box.
        Pruefe(Meldungen.Last.Contains("bereits vergeben") And Feld("id").Text = "", "a taken id is refused")
        Ereignis(Feld("id"), "LostFocus", EventArgs.Empty)
        Pruefe(Meldungen.Last = "Bitte vergeben Sie eine id.", "an empty id is refused")
        ' Storing without an id must be refused and the panel must stay open. The next test's
        ' Leeren hides it.
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        Pruefe(Meldungen.Last = "Eine id ist unbedingt anzugeben." And Form1.pannelEingabe.Visible, "nothing is stored without id")
    End Sub

    ''' <summary>
    ''' Adding "rot" a second time must be refused, which leaves two entries.
    ''' </summary>
    Public Shared Sub ComboBoxEntries()
        Dim element As ComboBox = Setze("ComboBox", 10, 10)
        Menue(element, Form1.ÄndernToolStripMenuItem)
        Dim eingabe = Form1.pannelEingabe.Controls.OfType(Of ComboBox).First()
        For Each wort In {"rot", "blau", "rot"}
            eingabe.Text = wort
            Klick(Knopf("hinzufügen"))
        Next
        Pruefe(Meldungen.Last = "Element ist bereits vorhanden." And element.Items.Count = 2, "no duplicates")
        eingabe.Text = ""
        Klick(Knopf("löschen"))
        Pruefe(Meldungen.Last.StartsWith("Bitte Wählen Sie einen Eintrag"), "deleting nothing is refused")
        eingabe.Text = "gelb"
        Klick(Knopf("löschen"))
        Pruefe(Meldungen.Last = "Element 'gelb' ist nicht vorhanden.", "deleting an unknown entry is refused")
        eingabe.Text = "blau"
        Klick(Knopf("löschen"))
        Pruefe(element.Items.Count = 1 And eingabe.Items.Count = 1, "an entry is deleted")
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        ' With only "rot" left, the stored Text must be "rot++".
        Pruefe(Form1.ElementStyle(element.Name)("Text") = "rot++", "the entries are stored")
    End Sub

    ''' <summary>
    ''' The colour dialog is preset to Blue, and Harness confirms it with OK. FontSize 20 is stored
    ''' before "Text ändern", so the font dialog must open with size 20 and keep it.
    ''' </summary>
    Public Shared Sub PanelDialogsAndChecked()
        Dim element As CheckBox = Setze("CheckBox", 10, 10)
        Menue(element, Form1.ÄndernToolStripMenuItem)
        Form1.ColorDialog1.Color = Color.Blue
        Klick(Knopf("BackColor"))
        Form1.pannelEingabe.Controls.OfType(Of CheckBox).First().Checked = False
        Form1.ElementStyle(element.Name)("FontSize") = 20
        Klick(Knopf("Text ändern"))
        Pruefe(element.Font.Size = 20 And Feld("FontSize").Text = "20", "the font dialog opens with the stored font and sets it")
        Pruefe(element.BackColor.ToArgb = Color.Blue.ToArgb And Not element.Checked, "colour and check state reach the element")
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        ' BackColor is stored as its ARGB integer, and the unchecked state as False.
        Pruefe(Form1.ElementStyle(element.Name)("BackColor") = Color.Blue.ToArgb And Form1.ElementStyle(element.Name)("Checked") = False And Not element.Checked, "and are stored")
    End Sub

    ''' <summary>
    ''' drinnen lies under the web root and draussen in the temporary folder, outside it. The
    ''' refused file must leave the text unchanged.
    ''' </summary>
    Public Shared Sub FilesUnderTheWebRoot()
        Dim drinnen = Path.Combine(Webverzeichnis, "text.txt"), draussen = Path.Combine(Path.GetTempPath(), "draussen.txt")
        File.WriteAllText(drinnen, "aus der Datei")
        File.WriteAllText(draussen, "nein")
        Dim element = Setze("RichTextBox", 10, 10)
        Menue(element, Form1.ÄndernToolStripMenuItem)
        Form1.OpenFileDialog1.FileName = drinnen
        Klick(Knopf("Aus einer Datei übernehmen"))
        Pruefe(element.Text = "aus der Datei", "a text file under the root fills the rich text box")
        Form1.OpenFileDialog1.FileName = draussen
        Klick(Knopf("Aus einer Datei übernehmen"))
        Pruefe(element.Text = "aus der Datei" And Meldungen.Last.StartsWith("Bitte legen Sie die Bilder unterhalb"), "a file outside the root is refused")
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
    End Sub

    ''' <summary>
    ''' The project name is set first so that Button1 later saves under "bilder".
    ''' </summary>
    Public Shared Sub LoadEntriesAndPictures()
        Form1.TextBox1.Text = "bilder"
        Dim combo As ComboBox = Setze("ComboBox", 10, 10)
        Menue(combo, Form1.ÄndernToolStripMenuItem)
        For Each wort In {"rot", "blau"}
            Form1.pannelEingabe.Controls.OfType(Of ComboBox).First().Text = wort
            Klick(Knopf("hinzufügen"))
        Next
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        ' ohne keeps the placeholder. mit has its panel opened and closed once, then gets the 40 x
        ' 30 picture from Bild.
        Dim ohne = Setze("PictureBox", 100, 10), mit = Setze("PictureBox", 200, 10)
        Menue(mit, Form1.ÄndernToolStripMenuItem)
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        Dim pfad = Bild(mit)
        Pruefe(mit.Size = New Size(40, 30) And CType(mit, PictureBox).Image.Size = New Size(40, 30), "the picture shows and sizes its box")
        ' Saving a PictureBox that has no picture, next to one that has, must raise no
        ' null-reference box.
        Klick(Form1.Button1)
        Pruefe(Not Meldungen.Any(Function(m) m.Contains("Object reference")), "saved with and without picture")
        Klick(Form1.Button4)
        Waehle("bilder")
        Klick(Form1.ListBox2)
        Dim geladen As ComboBox = Form1.ObjZO(combo.Name)
        ' The entries come back as "blau", "rot", not in the order they were added.
        Pruefe(geladen IsNot Nothing AndAlso geladen.Items.Cast(Of String).SequenceEqual({"blau", "rot"}) And geladen.Location = combo.Location, "the combo box with its entries")
        ' A PictureBox saved without a picture must come back with an empty ImageLocation and
        ' still show the placeholder.
        Pruefe(CType(Form1.ObjZO(ohne.Name), PictureBox).Image IsNot Nothing And CType(Form1.ObjZO(ohne.Name), PictureBox).ImageLocation = "", "no picture: the placeholder")
        Pruefe(CType(Form1.ObjZO(mit.Name), PictureBox).ImageLocation = pfad And CType(Form1.ObjZO(mit.Name), PictureBox).Image.Size = New Size(40, 30) And Form1.ObjZO(mit.Name).Size = New Size(40, 30), "its picture")
    End Sub
End Class
