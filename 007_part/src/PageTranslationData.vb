Class PageTranslationData : Inherits System.Windows.Forms.Form
    Public Shared _pagePrev As System.Windows.Forms.Form
    Public Sub New()

    End Sub

    Public Sub PrevPageDispose(ByVal disposePage As System.Windows.Forms.Form)
        If _pagePrev Is Nothing Then
        Else

            ' This matches by Form.Name, not by reference. disposePage must not be Nothing once
            ' _pagePrev is set. A page whose ShowDialog is still open is disposed by that ShowDialog's
            ' caller once it returns: Mono never ends the modal loop of a disposed form.
            If disposePage.Name = _pagePrev.Name AndAlso Not _pagePrev.Modal Then
                _pagePrev.Dispose()
            End If

        End If
    End Sub

End Class
