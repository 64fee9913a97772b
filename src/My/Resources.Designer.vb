Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("HotFileAutoDownloader.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        Friend ReadOnly Property data_server() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("data_server"), System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property download_server() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("download_server"), System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property web_server() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("web_server"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
