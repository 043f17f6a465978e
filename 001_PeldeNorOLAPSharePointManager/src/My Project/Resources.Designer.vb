Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The Manager's resources (My Project\Resources.resx), read as My.Resources.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PeldeNor.OLAP.SharePoint.Manager.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  The template database (Resources\OSS.mdb): tblTable with its ItemID counter key.
        '''</summary>
        Friend ReadOnly Property OSS() As Byte()
            Get
                Return CType(ResourceManager.GetObject("OSS"), Byte())
            End Get
        End Property
    End Module
End Namespace
