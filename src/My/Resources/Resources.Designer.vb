Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("USBdownload1.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property DLtool() As String
            Get
                Return ResourceManager.GetString("DLtool", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CANT_CONNECT() As String
            Get
                Return ResourceManager.GetString("MSG_CANT_CONNECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_CONFIRM_MODE() As String
            Get
                Return ResourceManager.GetString("MSG_CONFIRM_MODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_AT_TRANSFER_END() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_AT_TRANSFER_END", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_CHECK_RESULT() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_CHECK_RESULT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FILE_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FILE_NOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_FROM_TARGET() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_FROM_TARGET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_IN_TRANSFER_FILE() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_IN_TRANSFER_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_ERR_STOP_TRANSFER() As String
            Get
                Return ResourceManager.GetString("MSG_ERR_STOP_TRANSFER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INI_CANNOT_SAVED() As String
            Get
                Return ResourceManager.GetString("MSG_INI_CANNOT_SAVED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INI_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("MSG_INI_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_INI_SAVED() As String
            Get
                Return ResourceManager.GetString("MSG_INI_SAVED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_USBERR_INIT() As String
            Get
                Return ResourceManager.GetString("MSG_USBERR_INIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_USBERR_NOTFOUND() As String
            Get
                Return ResourceManager.GetString("MSG_USBERR_NOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MYNAME() As String
            Get
                Return ResourceManager.GetString("MYNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ph_8250A_Fo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ph_8250A_Fo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property REVISION_UPDATE() As String
            Get
                Return ResourceManager.GetString("REVISION_UPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM0() As String
            Get
                Return ResourceManager.GetString("ROM0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM3() As String
            Get
                Return ResourceManager.GetString("ROM3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM4() As String
            Get
                Return ResourceManager.GetString("ROM4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM5() As String
            Get
                Return ResourceManager.GetString("ROM5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM6() As String
            Get
                Return ResourceManager.GetString("ROM6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM7() As String
            Get
                Return ResourceManager.GetString("ROM7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROM8() As String
            Get
                Return ResourceManager.GetString("ROM8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_CHECK_DOWNLOAD_RESULT() As String
            Get
                Return ResourceManager.GetString("ST_CHECK_DOWNLOAD_RESULT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_ERR_IN_TRANSFER_FILE() As String
            Get
                Return ResourceManager.GetString("ST_ERR_IN_TRANSFER_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_FILE_IN_TRANSFER() As String
            Get
                Return ResourceManager.GetString("ST_FILE_IN_TRANSFER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_REQUEST_DOWNLOAD() As String
            Get
                Return ResourceManager.GetString("ST_REQUEST_DOWNLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_RESULT_NG() As String
            Get
                Return ResourceManager.GetString("ST_RESULT_NG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_RESULT_OK() As String
            Get
                Return ResourceManager.GetString("ST_RESULT_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ST_TERMINATE_TRANSFER_MESSAGE() As String
            Get
                Return ResourceManager.GetString("ST_TERMINATE_TRANSFER_MESSAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UNIT_HOUR() As String
            Get
                Return ResourceManager.GetString("UNIT_HOUR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UNIT_MIN() As String
            Get
                Return ResourceManager.GetString("UNIT_MIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UNIT_SEC() As String
            Get
                Return ResourceManager.GetString("UNIT_SEC", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
