Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TelveRel.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property flashram() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("flashram", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property strBeachte() As String
            Get
                Return ResourceManager.GetString("strBeachte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strCloseProg() As String
            Get
                Return ResourceManager.GetString("strCloseProg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strComPortError() As String
            Get
                Return ResourceManager.GetString("strComPortError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strDownloadlink() As String
            Get
                Return ResourceManager.GetString("strDownloadlink", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strE1() As String
            Get
                Return ResourceManager.GetString("strE1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strE2() As String
            Get
                Return ResourceManager.GetString("strE2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strError() As String
            Get
                Return ResourceManager.GetString("strError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strInfoAbout() As String
            Get
                Return ResourceManager.GetString("strInfoAbout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strInto() As String
            Get
                Return ResourceManager.GetString("strInto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strLanguage() As String
            Get
                Return ResourceManager.GetString("strLanguage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strM14() As String
            Get
                Return ResourceManager.GetString("strM14", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strM208() As String
            Get
                Return ResourceManager.GetString("strM208", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strM70() As String
            Get
                Return ResourceManager.GetString("strM70", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNoDevice() As String
            Get
                Return ResourceManager.GetString("strNoDevice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strRestartUpdate() As String
            Get
                Return ResourceManager.GetString("strRestartUpdate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strTimeout() As String
            Get
                Return ResourceManager.GetString("strTimeout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUnknowError() As String
            Get
                Return ResourceManager.GetString("strUnknowError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUpdatestartquestion() As String
            Get
                Return ResourceManager.GetString("strUpdatestartquestion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUpdateSuccess() As String
            Get
                Return ResourceManager.GetString("strUpdateSuccess", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUpdateWarning() As String
            Get
                Return ResourceManager.GetString("strUpdateWarning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVM2x() As String
            Get
                Return ResourceManager.GetString("strVM2x", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVM30x() As String
            Get
                Return ResourceManager.GetString("strVM30x", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVM31() As String
            Get
                Return ResourceManager.GetString("strVM31", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVM40() As String
            Get
                Return ResourceManager.GetString("strVM40", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVS1x() As String
            Get
                Return ResourceManager.GetString("strVS1x", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strWaitforAnswer() As String
            Get
                Return ResourceManager.GetString("strWaitforAnswer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strWarning() As String
            Get
                Return ResourceManager.GetString("strWarning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strWebPage() As String
            Get
                Return ResourceManager.GetString("strWebPage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strWrongDevice() As String
            Get
                Return ResourceManager.GetString("strWrongDevice", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
