''' <summary>
''' OkBtn is also the AcceptButton, so pressing Enter closes the box through this handler too.
''' </summary>
Public Class frmContact


    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        SetLanguage()
    End Sub

#Region "Procedures privées"

    'Initialise la langue pour la boite de dialogue de contact

    Private Sub SetLanguage()
    End Sub
#End Region

#Region "Procedures de gestion des evenements"

    'Procedure de gestion de l'evenement de click sur le bouton OK 
    'Ferme la boite de dialogue de contact

    Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
        Me.Close()
    End Sub
#End Region

End Class
