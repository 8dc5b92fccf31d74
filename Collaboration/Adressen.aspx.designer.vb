Option Strict On
Option Explicit On

Partial Public Class Adressen

    '''<summary>
    '''Menu1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Menu1 As Global.System.Web.UI.WebControls.Menu

    '''<summary>
    '''XmlDataSource1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents XmlDataSource1 As Global.System.Web.UI.WebControls.XmlDataSource

    '''<summary>
    '''GVAdresses-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents GVAdresses As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Button7-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button7 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button10-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button10 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View4-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents View4 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''Label1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtName-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents txtName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label2-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtmail-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents txtmail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label3-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtfxnumber-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents txtfxnumber As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label4-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtcompany-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents txtcompany As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button2-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents View1 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''Button3-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label5-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button4-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label6-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button5-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button5 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label7-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button6-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button6 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label8-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button8-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents Button8 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''UpdateProgress1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents UpdateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''GridView1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents GridView1 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''CheckBoxList1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents CheckBoxList1 As Global.System.Web.UI.WebControls.CheckBoxList

    '''<summary>
    '''btImportFields-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents btImportFields As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View2-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents View2 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''MultiView1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents MultiView1 As Global.System.Web.UI.WebControls.MultiView

    '''<summary>
    '''UpdatePanel1-Steuerelement.
    '''</summary>
    '''<remarks>
    '''Automatisch generiertes Feld.
    '''Zum Ändern verschieben Sie die Feldeklaration aus der Entwurfsdatei in die Code-Behind-Datei.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
End Class
