Imports System.Reflection

''' <summary>
''' Runs every test of Tests on this one thread against the program's default Form1, as the
''' program itself does, and closes the modal boxes the program shows on the way.
''' </summary>
Module Harness
    ''' <summary>The answer given to a Yes/No box; OK boxes and file dialogs are always confirmed.</summary>
    Public Antwort As String = "Yes"
    ''' <summary>The texts of the message boxes shown since the test began.</summary>
    Public Meldungen As New List(Of String)
    Public Webverzeichnis As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www")
    Public Kinds() As String = {"Button", "Label", "TextBox", "ComboBox", "PictureBox", "RadioButton", "CheckBox", "RichTextBox"}
    Dim WithEvents schliesser As New Timer With {.Interval = 50}
    Dim Dialoge As New List(Of Form)

    Public ReadOnly Property Form1 As WindowsApplication1.Form1
        Get
            Return WindowsApplication1.My.MyProject.Forms.Form1
        End Get
    End Property

    Private Sub schliesser_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles schliesser.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f Is Form1 Then Continue For
            If Not Dialoge.Contains(f) Then Dialoge.Add(f)
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then Meldungen.Add(text.GetValue(f))
            For Each c As Button In f.Controls.OfType(Of Button)().ToArray()
                If c.Text = "OK" Or c.Text = "Open" Or c.Text = Antwort Then c.PerformClick() : Exit For
            Next
        Next
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Public Sub Ereignis(ByVal c As Object, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    Public Sub Klick(ByVal c As Control)
        Ereignis(c, "Click", EventArgs.Empty)
    End Sub

    Public Function Maus(ByVal knopf As MouseButtons, ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(knopf, 1, x, y, 0)
    End Function

    ''' <summary>The mouse goes over the canvas at (x, y), then the kind's item in "Elemente" is clicked.</summary>
    Public Function Setze(ByVal kind As String, ByVal x As Integer, ByVal y As Integer) As Control
        Ereignis(Form1.SplitContainer1.Panel2, "MouseMove", Maus(MouseButtons.None, x, y))
        Ereignis(Form1.ObjZO(kind & "1"), "MouseDown", Maus(MouseButtons.Left, 5, 5))
        Return Form1.ObjZO(kind & "_" & (Form1.elemCounter - 1))
    End Function

    Public Sub Rechtsklick(ByVal element As Control)
        Ereignis(element, "MouseDown", Maus(MouseButtons.Right, 2, 2))
        Ereignis(element, "MouseClick", Maus(MouseButtons.Right, 2, 2))
    End Sub

    ''' <summary>Right click on the element, then the menu entry.</summary>
    Public Sub Menue(ByVal element As Control, ByVal eintrag As ToolStripMenuItem)
        Rechtsklick(element)
        eintrag.PerformClick()
        Form1.ContextMenuStrip1.Hide()
        Application.DoEvents()
    End Sub

    ''' <summary>The box of the property panel named for a property.</summary>
    Public Function Feld(ByVal name As String) As Control
        Return Form1.pannelEingabe.Controls.Cast(Of Control).First(Function(c) c.Name = name)
    End Function

    ''' <summary>The button of the property panel with this caption.</summary>
    Public Function Knopf(ByVal caption As String) As Button
        Return Form1.pannelEingabe.Controls.OfType(Of Button).First(Function(c) c.Text.Replace(vbCrLf, " ") = caption)
    End Function

    ''' <summary>Chooses a 40 x 30 picture under the web root for the PictureBox in its panel.</summary>
    Public Function Bild(ByVal element As Control) As String
        Dim pfad = Path.Combine(Webverzeichnis, "bilder", "bild.png")
        Using b As New Bitmap(40, 30)
            b.Save(pfad, Imaging.ImageFormat.Png)
        End Using
        Menue(element, Form1.ÄndernToolStripMenuItem)
        Form1.OpenFileDialog1.FileName = pfad
        Klick(Knopf("Image"))
        Klick(Knopf("Bild autom. anpassen"))
        Klick(Knopf("Werte übernehmen und Eingabe schliessen"))
        Return pfad
    End Function

    ''' <summary>Selects the project in the list of saved projects.</summary>
    Public Sub Waehle(ByVal projekt As String)
        Form1.ListBox2.SelectedIndex = Form1.ListBox2.Items.Cast(Of String).ToList().FindIndex(Function(i) i.EndsWith(" " & projekt))
    End Sub

    Public Function Datei(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name & ".code")
    End Function

    ''' <summary>Each test starts on an empty canvas with no open box and no project name.</summary>
    Public Sub Leeren()
        Klick(Form1.Button4)
        Form1.Gruppe.Clear()
        Form1.aktion = ""
        Form1.pannelEingabe.Visible = False
        Form1.TextBox1.Text = "noch keines geladen"
        Antwort = "Yes"
        Meldungen.Clear()
    End Sub

    Public Sub Pruefe(ByVal bedingung As Boolean, ByVal was As String)
        If Not bedingung Then Throw New Exception(was)
    End Sub

    <STAThread()>
    Sub Main()
        For Each alt As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.code")
            File.Delete(alt)
        Next
        Directory.CreateDirectory(Path.Combine(Webverzeichnis, "cms"))
        Directory.CreateDirectory(Path.Combine(Webverzeichnis, "bilder"))
        Environment.SetEnvironmentVariable("WEBVERZEICHNIS", Webverzeichnis)
        File.WriteAllText(Datei("vorher"), "Button_0|X:1|Y:1|" & vbCrLf)
        schliesser.Start()
        Form1.Show()
        ' The pointer leaves the window, so that no real mouse move reaches the canvas.
        Cursor.Position = New Point(Form1.Right + 10, Form1.Bottom + 10)
        Application.DoEvents()

        Dim passed = 0, failed = 0
        For Each test As MethodInfo In GetType(Tests).GetMethods(BindingFlags.Public Or BindingFlags.Static).OrderBy(Function(m) m.MetadataToken)
            Try
                If test.Name <> "Start" Then Leeren()
                test.Invoke(Nothing, Nothing)
                passed += 1
                Console.WriteLine("ok     " & test.Name)
            Catch ex As TargetInvocationException
                failed += 1
                Console.WriteLine("FAILED " & test.Name & ": " & ex.InnerException.Message)
            End Try
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' A dialog's finalizer would lay out its owner Form1 after Form1 is gone, so none runs.
        For Each f In Dialoge
            GC.SuppressFinalize(f)
        Next
        Environment.Exit(If(failed = 0, 0, 1))
    End Sub
End Module
