' Stand-in for Optima's COM API (CDNBase, CDNHlmn), a host program that can't run here: only what
' JK_CDN_Logowanie_OPT and Button_Zapisz_Click call. The login takes anyone; documents are read from
' the stand-in database (see README).
Namespace Global.CDNBase
    Public Class ApplicationClass
        Public Function Login(Operator_Optimy As Object, Firma As Object, Moduly As String) As Login
            Return New Login
        End Function
    End Class

    Public Class Login
        Public Function CreateSession() As AdoSession
            Return New AdoSession
        End Function
    End Class

    Public Class AdoSession
        Public Function CreateObject(Nazwa As String) As Object
            If Nazwa = "CDN.DokumentyHaMag" Then Return New CDNHlmn.DokumentyHaMag
            Throw New ArgumentException("Unknown object " & Nazwa)
        End Function
    End Class
End Namespace

Namespace Global.CDNHlmn
    Public Class DokumentyHaMag
        ''' <summary>The document of CDN.TraNag that the filter finds; throws when none does.</summary>
        Public Function Item(Filtr As String) As DokumentHaMag
            Dim Tabela = JK_Bibliotekax_4.Tabela_Select("TrN_Bufor", "CDN.TraNag", Filtr, "", False, 0)
            If Tabela.Rows.Count = 0 Then Throw New Exception("No document where " & Filtr)
            Return New DokumentHaMag With {.Bufor = Tabela.Rows(0)("TrN_Bufor")}
        End Function
    End Class

    Public Class DokumentHaMag
        Public Property Bufor As Integer
    End Class
End Namespace
