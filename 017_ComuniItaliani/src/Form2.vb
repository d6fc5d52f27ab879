' Handles Form2's buttons and its closing. Closing saves settings and then ends the process. The
' three sort buttons re-sort the shared town list. The three report buttons all work the same way:
' they look up the base town in Comuni by the typed name, read the radius in km and the minimum
' population, convert km to metres, and call ListaComuniInRaggio. They differ only in the two
' Boolean flags they pass.
Option Explicit On
Public Class Form2

    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved first because End stops the process at once, so nothing after it
        ' runs.
        Save_INI()

        'termina l'applicazione
        End
    End Sub

    Private Sub btn_OrdinaAlfabeticamente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OrdinaAlfabeticamente.Click
        SortaComuniPerNome()
    End Sub

    Private Sub btn_OrdinaPerAbitanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OrdinaPerAbitanti.Click
        SortaComuniPerAbitanti()
    End Sub

    Private Sub btn_OrdinaPerSuperfice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OrdinaPerSuperfice.Click
        SortaComuniPerSuperfice()
    End Sub

  
    Private Sub btn_ReportMonoRiga_Click(sender As System.Object, e As System.EventArgs) Handles btn_ReportMonoRiga.Click
        Dim base As Comune
        Dim kmMax As Integer
        Dim abitantiMinimi As Integer

        base = Comuni(TrovaComume(txt_ComuneBase.Text))
        ' Val reads only the leading number and returns 0 for non-numeric text, and CInt rounds:
        ' "12.6 km" becomes 13, then 13000 metres.
        kmMax = CInt(Val(txt_RaggioKm.Text))
        abitantiMinimi = CInt(Val(txt_AbitantiMinimi.Text))


        ListaComuniInRaggio(base, kmMax * 1000, abitantiMinimi, False, False)


    End Sub

    Private Sub btn_ReportMultiRiga_Click(sender As System.Object, e As System.EventArgs) Handles btn_ReportMultiRiga.Click
        Dim base As Comune
        Dim kmMax As Integer
        Dim abitantiMinimi As Integer

        base = Comuni(TrovaComume(txt_ComuneBase.Text))

        kmMax = CInt(Val(txt_RaggioKm.Text))
        abitantiMinimi = CInt(Val(txt_AbitantiMinimi.Text))


        ListaComuniInRaggio(base, kmMax * 1000, abitantiMinimi, True, False)
    End Sub

    Private Sub btn_ReportMultiRigaConDati_Click(sender As System.Object, e As System.EventArgs) Handles btn_ReportMultiRigaConDati.Click
        Dim base As Comune
        Dim kmMax As Integer
        Dim abitantiMinimi As Integer


        base = Comuni(TrovaComume(txt_ComuneBase.Text))

        kmMax = CInt(Val(txt_RaggioKm.Text))
        abitantiMinimi = CInt(Val(txt_AbitantiMinimi.Text))


        ListaComuniInRaggio(base, kmMax * 1000, abitantiMinimi, True, True)
    End Sub
End Class
