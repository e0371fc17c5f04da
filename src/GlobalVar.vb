''' <summary>
''' Values the forms share: the program's folder, the record being edited and the group names.
''' </summary>
Module GlobalVar
    Public AppPath As String
    ' The other records of sms.dat while one is edited, each "date[~]recipients[~]message[@]".
    Public g_strSMS As String
    ' The send time, recipients and message of the record being edited; all "" for a new SMS.
    Public g_strDate, g_strTo, g_strMsg As String
    ' The other records of groups.dat while a group is edited.
    Public g_strGrp As String
    ' ";" & each group name, as frmGroups.getList builds it.
    Public g_strName As String
    ' The name and the "[:]"-joined members of the group being edited; "" for a new group.
    Public grp_Name, grp_Members As String
End Module
