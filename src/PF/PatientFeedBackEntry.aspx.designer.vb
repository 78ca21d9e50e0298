Partial Public Class PF_PatientFeedBackEntry

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''divLoadMessage control.
    '''</summary>
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''txtIpNo control.
    '''</summary>
    Protected WithEvents txtIpNo As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtPtNo control.
    '''</summary>
    Protected WithEvents txtPtNo As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtPtName control.
    '''</summary>
    Protected WithEvents txtPtName As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtGender control.
    '''</summary>
    Protected WithEvents txtGender As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtAge0 control.
    '''</summary>
    Protected WithEvents txtAge0 As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtRoom control.
    '''</summary>
    Protected WithEvents txtRoom As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtAdmnDate control.
    '''</summary>
    Protected WithEvents txtAdmnDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtDiscDate control.
    '''</summary>
    Protected WithEvents txtDiscDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtDoctor control.
    '''</summary>
    Protected WithEvents txtDoctor As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''tblIp control.
    '''</summary>
    Protected WithEvents tblIp As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''txtOpPatientId control.
    '''</summary>
    Protected WithEvents txtOpPatientId As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtOpPtName control.
    '''</summary>
    Protected WithEvents txtOpPtName As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtOpGender control.
    '''</summary>
    Protected WithEvents txtOpGender As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtOpAge1 control.
    '''</summary>
    Protected WithEvents txtOpAge1 As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtOpConsRoom control.
    '''</summary>
    Protected WithEvents txtOpConsRoom As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtOpConsDate control.
    '''</summary>
    Protected WithEvents txtOpConsDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtopNOK control.
    '''</summary>
    Protected WithEvents txtopNOK As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtOpDoctor control.
    '''</summary>
    Protected WithEvents txtOpDoctor As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''tblOp control.
    '''</summary>
    Protected WithEvents tblOp As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''val0 control.
    '''</summary>
    Protected WithEvents val0 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''val1 control.
    '''</summary>
    Protected WithEvents val1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''val2 control.
    '''</summary>
    Protected WithEvents val2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''val3 control.
    '''</summary>
    Protected WithEvents val3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''val4 control.
    '''</summary>
    Protected WithEvents val4 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''val5 control.
    '''</summary>
    Protected WithEvents val5 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnptno control.
    '''</summary>
    Protected WithEvents hdnptno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnIpNo control.
    '''</summary>
    Protected WithEvents hdnIpNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnFormSlNo control.
    '''</summary>
    Protected WithEvents hdnFormSlNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnFBSlNo control.
    '''</summary>
    Protected WithEvents hdnFBSlNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnFbDate control.
    '''</summary>
    Protected WithEvents hdnFbDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnType control.
    '''</summary>
    Protected WithEvents hdnType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''DivRank control.
    '''</summary>
    Protected WithEvents DivRank As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''grdOptions control.
    '''</summary>
    Protected WithEvents grdOptions As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''DivNoContent control.
    '''</summary>
    Protected WithEvents DivNoContent As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnSave control.
    '''</summary>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnSaveAndPrint control.
    '''</summary>
    Protected WithEvents btnSaveAndPrint As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrint control.
    '''</summary>
    Protected WithEvents btnPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''hidPrint control.
    '''</summary>
    Protected WithEvents hidPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
