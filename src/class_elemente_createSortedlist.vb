Public Class class_elemente_createSortedlist
    Implements IDisposable
    Private nameElement As String
    Private mf As Form1
    Private b As Button
    Sub New(ByVal mfi As Form1, ByVal nameElementI As String, ByVal obj As Button)
        nameElement = nameElementI
        mf = mfi
        b = obj
    End Sub
    Public Sub erstelleStyleSorteList()
        If Not Form1.ElementStyle.Contains(nameElement) Then
            Form1.ElementStyle.Add(nameElement, anzeigeProp)
        End If

    End Sub
    Private Function anzeigeProp() As SortedList
        Dim sor = New SortedList
        Dim tempClass As New class_style
        Dim ty As Type = tempClass.GetType()
        Dim pi() As System.Reflection.PropertyInfo = ty.GetProperties
        For i = 0 To pi.Length - 1
            sor.Add(pi.GetValue(i).ToString.Substring(pi.GetValue(i).ToString.IndexOf(" ") + 1), pi.GetValue(i).ToString.Substring(0, pi.GetValue(i).ToString.IndexOf(" ")))
        Next
        Return sor
    End Function


    Private disposedValue As Boolean ' Pour détecter les appels redondants

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


#Region " IDisposable Support "
    ' Cette procédure est ajoutée par Visual Basic pour permettre l'implémentation correcte de l'interface Dispose.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ne pas modifier ce code. Ajoutez le code de nettoyage dans Dispose(ByVal bDisposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
