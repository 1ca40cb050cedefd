' Caches, for one manager, which users belong to which groups and which rights each group grants,
' and answers rights questions by joining the two tables in memory. Reload fills both caches and
' is run by the constructor; for UID 0 it takes tables from NewDT instead of querying. In both
' tables column 0 is the group ID, and column 1 is the user ID or the right ID. HasRight and
' HasRightForUser return true for current admins before they look at the caches.
Imports Base

Public Class UserRights
    Private prv_dtGroupMembersByManager As DataTable
    Private prv_dtGroupRightsByManager As DataTable
    Private prv_UID As Integer

    Public ReadOnly Property UID() As Integer
        Get
            Return prv_UID
        End Get
    End Property


    Public Sub New(intUserID As Integer)
        prv_UID = intUserID

        Reload()
    End Sub

    Public Sub Reload()
        If UID = 0 Then
            prv_dtGroupMembersByManager = NewDT.Rechte.mdlNewDT_Rechte.GetGroupMembersByManager
            prv_dtGroupRightsByManager = NewDT.Rechte.mdlNewDT_Rechte.GetGroupRightsByManager
        Else
            prv_dtGroupMembersByManager = Query.Rechte.mdlQuery_Rechte.GetGroupMembersByManager(UID)
            prv_dtGroupRightsByManager = Query.Rechte.mdlQuery_Rechte.GetGroupRightsByManager(UID)
        End If
    End Sub

    ''' <summary>
    ''' Returns a list of all users, wich has the entered right. 
    ''' Returns empty list, if entered right is not inside of WDB_MDIBasic.
    ''' </summary>
    ''' <param name="RightID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUserlistByRight(RightID As Integer) As List(Of Integer)
        Dim tmpList As New List(Of Integer)

        ' For each group holding the right, every membership row is scanned, and a user in several
        ' such groups is listed once. If groups 1 and 2 hold right 7 and user 10 is in both, the
        ' result is just 10.
        For Each rGroupright As DataRow In prv_dtGroupRightsByManager.Select(Query.Rechte.mdlQuery_Rechte.enGetGroupRightsByManager.UsrAdm_RightsID.ToString & " = " & CStr(RightID))
            For Each rGroupmember As DataRow In prv_dtGroupMembersByManager.Rows
                Dim GroupID As Integer = rGroupmember(0)
                Dim USERID As Integer = rGroupmember(1)

                If CInt(rGroupright(0)) = GroupID Then
                    If tmpList.IndexOf(USERID) = -1 Then
                        tmpList.Add(USERID)
                    End If
                End If
            Next
        Next

        Return tmpList
    End Function

    ''' <summary>
    ''' Returns a list of rights, which the entered user can get. 
    ''' </summary>
    ''' <param name="intUserID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRightlistByUser(intUserID As Integer) As List(Of Integer)
        Dim tmpList As New List(Of Integer)

        ' Works like GetUserlistByRight in reverse: the user's groups are found first, then their
        ' rights are collected without duplicates.
        For Each rGroupmember As DataRow In prv_dtGroupMembersByManager.Select(Query.Rechte.mdlQuery_Rechte.enGetGroupMembersByManager.MitarbeiterID.ToString & " = " & CStr(intUserID))
            For Each rGroupright As DataRow In prv_dtGroupRightsByManager.Rows
                Dim GroupID As Integer = rGroupright(0)
                Dim RightID As Integer = rGroupright(1)

                If GroupID = CInt(rGroupmember(0)) Then
                    If tmpList.IndexOf(RightID) = -1 Then
                        tmpList.Add(RightID)
                    End If
                End If
            Next
        Next

        Return tmpList
    End Function

    ''' <summary>
    ''' Returns the full rightlist.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetFullRightlist() As List(Of Integer)
        Dim tmpList As New List(Of Integer)

        ' Collects every right granted to any cached group, regardless of user.
        For Each rGroupright As DataRow In prv_dtGroupRightsByManager.Rows
            Dim Entry As Integer = rGroupright(1)
            If tmpList.IndexOf(Entry) = -1 Then
                tmpList.Add(Entry)
            End If
        Next

        Return tmpList
    End Function

    Public Function GetGroupsByRightID(RightID As Integer) As List(Of Integer)
        Dim tmpList As New List(Of Integer)

        ' Returns one entry per matching row, without filtering duplicates.
        For Each rRight As DataRow In prv_dtGroupRightsByManager.Select(Query.Rechte.mdlQuery_Rechte.enGetGroupRightsByManager.UsrAdm_RightsID.ToString & " = " & CStr(RightID))
            tmpList.Add(CInt(rRight(0)))
        Next

        Return tmpList
    End Function

    Public Function HasRightForUser(RightID As Integer, UID As Integer) As Boolean
        If CurrentUser.IsAdminNow = True OrElse CurrentUser.IsSysAdm = True Then
            Return True
        Else
            ' Looks up the UID parameter here, not the UID property.
            Return GetUserlistByRight(RightID).Contains(UID)
        End If
    End Function

    Public Function HasRight(RightID As Integer) As Boolean
        If CurrentUser.IsAdminNow = True OrElse CurrentUser.IsSysAdm = True Then
            Return True
        Else
            ' For users who are not admins, a right counts as held when any cached group grants
            ' it.
            Return GetFullRightlist.Contains(RightID)
        End If
    End Function
End Class
