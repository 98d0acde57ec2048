Namespace Global.AppHost

    ''' <summary>
    ''' Hands the main replacement text from the Basic and PBR modes on to txtReplaceWith.
    ''' </summary>
    Public Class AppHelpers

        Public Shared Property PendingText As String

    End Class

End Namespace
