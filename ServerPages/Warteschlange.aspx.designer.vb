Option Strict On
Option Explicit On


Partial Public Class Warteschlange

    '''<summary>
    '''Menu1-Steuerelement
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents Menu1 As Global.System.Web.UI.WebControls.Menu

    '''<summary>
    '''GVJobs-Steuerelement
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents GVJobs As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''UpdatePanel1-Steuerelement
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''UpdateProgress1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents UpdateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''Ein typisiertes Profil der Profileigenschaft.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Auto-generated property.
    '''</summary>
    '''<remarks></remarks>
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
End Class
