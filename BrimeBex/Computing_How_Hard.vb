' Stand-in for the maker's activation password of Commons3, which is not in these sources (see README).
Namespace Computing_How_Hard
    ''' <summary>
    ''' The strings that Commons3 keeps out of sight.
    ''' </summary>
    Friend Class Complex_Simple_Steps
        ''' <summary>The maker's activation password is not in these sources: this stand-in is a
        ''' random value made for each run, so no caller can match it.</summary>
        Private Shared ReadOnly password As String = Guid.NewGuid().ToString()

        Friend Shared Function get_ActivatePassword() As String
            Return password
        End Function

        ''' <summary>The name of the temporary block of a copied layout.</summary>
        Friend Shared Function get_TmpLayoutBlock() As String
            Return "TmpLayoutBlock"
        End Function
    End Class
End Namespace
