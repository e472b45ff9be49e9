''' <summary>
''' File names of the shared modules and forms, kept as string constants. The values are plain text,
''' so renaming a source file does not change them.
''' </summary>
Public Class ScreenName

    'バリデート
    Public Const C_COMMON As String = "CommonUtil.vb"
    Public Const C_DB_COMMON As String = "DbCommon.vb"
    Public Const C_MASTER_COM As String = "MasterCommon.vb"
    Public Const C_INPUT_CHECK As String = "InputCheck.vb"
    Public Const C_COM_SELECT_SUB As String = "CommonSelectSub.vb"


    ''' <summary>
    ''' From here on the names are of forms rather than shared modules.
    ''' </summary>
    Public Const C_LOGIN As String = "frmLogin.vb"
    Public Const C_MENU As String = "frmMenu.vb"
    Public Const C_CAREPLAN_MASTER As String = "frmCarePlanMaster.vb"
    Public Const C_CAREPLAN_CREATE As String = "frmCarePlanCreate.vb"

    Public Const C_PLAN_INFO_COPY As String = "frmPlanInfoCopy.vb"
    Public Const C_PLAN_DETAIL_COPY As String = "frmPlanDetailCopy.vb"
    Public Const C_PLAN_WEEK_DETAIL_COPY As String = "frmPlanWeekDetailCopy.vb"

    Public Const C_SELECT_OFFICE As String = "frmSelectOffice.vb"
    Public Const C_SELECT_NEEDS As String = "frmSelectNeeds.vb"

End Class
