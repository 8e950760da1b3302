' Holds only a shared event that passes one integer count.
Imports SMAP6.Base

Namespace SMAP6.DBAdmin
Public Class WorkKiller_5_1

#Region "Kill"

    Public Shared Event VypisKill(ByVal pocet As Integer)

#End Region

End Class
End Namespace
