' Stand-in for the ComponentOne C1Command namespace: the program only imports it and uses none of its types.
Namespace Global.C1.Win.C1Command

    ''' <summary>Placeholder so that the namespace exists for the program's Imports lines.</summary>
    Public NotInheritable Class C1CommandNamespace
        Private Sub New()
        End Sub
    End Class

End Namespace
