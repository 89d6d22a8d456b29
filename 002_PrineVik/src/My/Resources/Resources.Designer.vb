Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PrineVik.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property COLUMN_COMPANY() As String
            Get
                Return ResourceManager.GetString("COLUMN_COMPANY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property COLUMN_DATABASE() As String
            Get
                Return ResourceManager.GetString("COLUMN_DATABASE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property COLUMN_NAME() As String
            Get
                Return ResourceManager.GetString("COLUMN_NAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property COLUMN_NUM() As String
            Get
                Return ResourceManager.GetString("COLUMN_NUM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property COLUMN_SURNAME() As String
            Get
                Return ResourceManager.GetString("COLUMN_SURNAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property INFO_SEARCHACTIVE() As String
            Get
                Return ResourceManager.GetString("INFO_SEARCHACTIVE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property INFO_SEARCHNOACT() As String
            Get
                Return ResourceManager.GetString("INFO_SEARCHNOACT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_ADVANCED() As String
            Get
                Return ResourceManager.GetString("MENU_ADVANCED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_CLEAR() As String
            Get
                Return ResourceManager.GetString("MENU_CLEAR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_CONFIG() As String
            Get
                Return ResourceManager.GetString("MENU_CONFIG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_CONNECT() As String
            Get
                Return ResourceManager.GetString("MENU_CONNECT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_DEBUGLOG() As String
            Get
                Return ResourceManager.GetString("MENU_DEBUGLOG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_DICONNECT() As String
            Get
                Return ResourceManager.GetString("MENU_DICONNECT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_EXIT() As String
            Get
                Return ResourceManager.GetString("MENU_EXIT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_HIDEWIN() As String
            Get
                Return ResourceManager.GetString("MENU_HIDEWIN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_SHOWWIN() As String
            Get
                Return ResourceManager.GetString("MENU_SHOWWIN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MENU_TRANSPARENT() As String
            Get
                Return ResourceManager.GetString("MENU_TRANSPARENT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_NOCONFIG() As String
            Get
                Return ResourceManager.GetString("MSG_NOCONFIG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_NODESTROY() As String
            Get
                Return ResourceManager.GetString("MSG_NODESTROY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_NOFRM() As String
            Get
                Return ResourceManager.GetString("MSG_NOFRM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_NOLOG() As String
            Get
                Return ResourceManager.GetString("MSG_NOLOG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_NOOBJECT() As String
            Get
                Return ResourceManager.GetString("MSG_NOOBJECT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_NOSPY() As String
            Get
                Return ResourceManager.GetString("MSG_NOSPY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RESULT_NODATABASE() As String
            Get
                Return ResourceManager.GetString("RESULT_NODATABASE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RESULT_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("RESULT_NOTFOUND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_APPEAR() As String
            Get
                Return ResourceManager.GetString("SHEET_APPEAR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_APPEAR_SHOW() As String
            Get
                Return ResourceManager.GetString("SHEET_APPEAR_SHOW", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_APPEAR_TRANS() As String
            Get
                Return ResourceManager.GetString("SHEET_APPEAR_TRANS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_COMMAND_P() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_COMMAND_P", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_IP() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_IP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_LOGIN_P() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_LOGIN_P", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_PORT() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_PORT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_PWD() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_PWD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_PWD_P() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_PWD_P", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_CONN_USER() As String
            Get
                Return ResourceManager.GetString("SHEET_CONN_USER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_BUSY() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_BUSY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_CONN() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_CONN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_INCOM() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_INCOM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_INCOMALERT() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_INCOMALERT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_MESSAG() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_MESSAG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_NOANS() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_NOANS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_NOAVAIL() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_NOAVAIL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_NOLOGINC() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_NOLOGINC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_NOLOGOUT() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_NOLOGOUT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_NORM_CL() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_NORM_CL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_OUT() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_OUT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_UNALLOC() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_UNALLOC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_EVENTS_UNKNOWN() As String
            Get
                Return ResourceManager.GetString("SHEET_EVENTS_UNKNOWN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_FILTER() As String
            Get
                Return ResourceManager.GetString("SHEET_FILTER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_FILTER_NUM() As String
            Get
                Return ResourceManager.GetString("SHEET_FILTER_NUM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_LOG() As String
            Get
                Return ResourceManager.GetString("SHEET_LOG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_LOG_ECHO() As String
            Get
                Return ResourceManager.GetString("SHEET_LOG_ECHO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_LOG_FILE() As String
            Get
                Return ResourceManager.GetString("SHEET_LOG_FILE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_LOG_FILTERFILE() As String
            Get
                Return ResourceManager.GetString("SHEET_LOG_FILTERFILE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SHEET_LOG_TOSCREEN() As String
            Get
                Return ResourceManager.GetString("SHEET_LOG_TOSCREEN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_ACTIVATED() As String
            Get
                Return ResourceManager.GetString("STATUS_ACTIVATED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_ANSWER() As String
            Get
                Return ResourceManager.GetString("STATUS_ANSWER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_ASK() As String
            Get
                Return ResourceManager.GetString("STATUS_ASK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_AUTH() As String
            Get
                Return ResourceManager.GetString("STATUS_AUTH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_COMMAND() As String
            Get
                Return ResourceManager.GetString("STATUS_COMMAND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_CONN() As String
            Get
                Return ResourceManager.GetString("STATUS_CONN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_DB() As String
            Get
                Return ResourceManager.GetString("STATUS_DB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_DISCONN() As String
            Get
                Return ResourceManager.GetString("STATUS_DISCONN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_LOGGED() As String
            Get
                Return ResourceManager.GetString("STATUS_LOGGED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_LOGIN() As String
            Get
                Return ResourceManager.GetString("STATUS_LOGIN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_NOACTIVATED() As String
            Get
                Return ResourceManager.GetString("STATUS_NOACTIVATED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_PASSWD() As String
            Get
                Return ResourceManager.GetString("STATUS_PASSWD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_SPYSTARTED() As String
            Get
                Return ResourceManager.GetString("STATUS_SPYSTARTED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_SPYSTARTING() As String
            Get
                Return ResourceManager.GetString("STATUS_SPYSTARTING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_STARTSESSION() As String
            Get
                Return ResourceManager.GetString("STATUS_STARTSESSION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property STATUS_UNKNOWN() As String
            Get
                Return ResourceManager.GetString("STATUS_UNKNOWN", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
