Option Strict On
Option Explicit On


Partial Public Class Hardware

    '''<summary>
    '''Menu1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents Menu1 As Global.System.Web.UI.WebControls.Menu

    '''<summary>
    '''gvDevices-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents gvDevices As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''gvinfo-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents gvinfo As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''cbUseDevice-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents cbUseDevice As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''View1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents View1 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''gvKanal-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents gvKanal As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''DropDownList1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents DropDownList1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''View2-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents View2 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''Label1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GVISDNAktiv-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents GVISDNAktiv As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''cbAnalog-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents cbAnalog As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''gvAnalogAktiv-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents gvAnalogAktiv As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Button1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View3-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents View3 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''MultiView1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents MultiView1 As Global.System.Web.UI.WebControls.MultiView

    '''<summary>
    '''UpdatePanel1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern Feldeinstellung aus der Designer-Datei in die Code-Behind-Datei verschieben.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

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
