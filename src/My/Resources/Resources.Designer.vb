Namespace My.Resources
    
    '''<summary>
    '''  Trieda prostriedkov so silnym typom, pre h\u013Eadanie lokalizovan\u00FDch re\u0165azcov at.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Vr\u00E1ti\u0165 sp\u00E4\u0165 s pou\u017Eit\u00EDm tejto triedy zap\u00EDsan\u00FD dopytovan\u00FD objekt ResourceManager.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PICoscilo.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Pre\u0165a\u017E vlastnos\u0165 CurrentUICulture aktu\u00E1lneho vl\u00E1kna pre v\u0161etky
        '''  vyh\u013Ead\u00E1vania prostriedkov, ktor\u00E9 pou\u017E\u00EDvaj\u00FA túto triedu prostriedkov so silnym typom.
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
    End Module
End Namespace
