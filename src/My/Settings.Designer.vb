Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.13.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("150")>  _
        Public Property EdgeThreshold() As Integer
            Get
                Return CType(Me("EdgeThreshold"),Integer)
            End Get
            Set
                Me("EdgeThreshold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
        Public Property StarThreshold() As Integer
            Get
                Return CType(Me("StarThreshold"),Integer)
            End Get
            Set
                Me("StarThreshold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property WhiteBalance() As Boolean
            Get
                Return CType(Me("WhiteBalance"),Boolean)
            End Get
            Set
                Me("WhiteBalance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShadingByJozan() As Boolean
            Get
                Return CType(Me("ShadingByJozan"),Boolean)
            End Get
            Set
                Me("ShadingByJozan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Strong() As Double
            Get
                Return CType(Me("Strong"),Double)
            End Get
            Set
                Me("Strong") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Binning() As Integer
            Get
                Return CType(Me("Binning"),Integer)
            End Get
            Set
                Me("Binning") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("40")>  _
        Public Property BG_Red() As Integer
            Get
                Return CType(Me("BG_Red"),Integer)
            End Get
            Set
                Me("BG_Red") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("40")>  _
        Public Property BG_Green() As Integer
            Get
                Return CType(Me("BG_Green"),Integer)
            End Get
            Set
                Me("BG_Green") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("40")>  _
        Public Property BG_Blue() As Integer
            Get
                Return CType(Me("BG_Blue"),Integer)
            End Get
            Set
                Me("BG_Blue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ExtendDots() As Integer
            Get
                Return CType(Me("ExtendDots"),Integer)
            End Get
            Set
                Me("ExtendDots") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Editor() As String
            Get
                Return CType(Me("Editor"),String)
            End Get
            Set
                Me("Editor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("800")>  _
        Public Property Width() As Integer
            Get
                Return CType(Me("Width"),Integer)
            End Get
            Set
                Me("Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property Height() As Integer
            Get
                Return CType(Me("Height"),Integer)
            End Get
            Set
                Me("Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Smooth() As Boolean
            Get
                Return CType(Me("Smooth"),Boolean)
            End Get
            Set
                Me("Smooth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UpdateRequired() As Boolean
            Get
                Return CType(Me("UpdateRequired"),Boolean)
            End Get
            Set
                Me("UpdateRequired") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoReload() As Boolean
            Get
                Return CType(Me("AutoReload"),Boolean)
            End Get
            Set
                Me("AutoReload") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property SampleSqureSize() As Integer
            Get
                Return CType(Me("SampleSqureSize"),Integer)
            End Get
            Set
                Me("SampleSqureSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("64")>  _
        Public Property PenSize() As Integer
            Get
                Return CType(Me("PenSize"),Integer)
            End Get
            Set
                Me("PenSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property KeepNoise() As Boolean
            Get
                Return CType(Me("KeepNoise"),Boolean)
            End Get
            Set
                Me("KeepNoise") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoLevel() As Boolean
            Get
                Return CType(Me("AutoLevel"),Boolean)
            End Get
            Set
                Me("AutoLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property StrongR() As Double
            Get
                Return CType(Me("StrongR"),Double)
            End Get
            Set
                Me("StrongR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property StrongG() As Double
            Get
                Return CType(Me("StrongG"),Double)
            End Get
            Set
                Me("StrongG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property StrongB() As Double
            Get
                Return CType(Me("StrongB"),Double)
            End Get
            Set
                Me("StrongB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Emphasize() As Integer
            Get
                Return CType(Me("Emphasize"),Integer)
            End Get
            Set
                Me("Emphasize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Spray() As Boolean
            Get
                Return CType(Me("Spray"),Boolean)
            End Get
            Set
                Me("Spray") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Blur() As Boolean
            Get
                Return CType(Me("Blur"),Boolean)
            End Get
            Set
                Me("Blur") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoExpandDots() As Boolean
            Get
                Return CType(Me("AutoExpandDots"),Boolean)
            End Get
            Set
                Me("AutoExpandDots") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property AutoExpandDotsPercent() As Integer
            Get
                Return CType(Me("AutoExpandDotsPercent"),Integer)
            End Get
            Set
                Me("AutoExpandDotsPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property MaxAutoExpandDots() As Integer
            Get
                Return CType(Me("MaxAutoExpandDots"),Integer)
            End Get
            Set
                Me("MaxAutoExpandDots") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property BlurRadius() As Integer
            Get
                Return CType(Me("BlurRadius"),Integer)
            End Get
            Set
                Me("BlurRadius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FlatMode() As Integer
            Get
                Return CType(Me("FlatMode"),Integer)
            End Get
            Set
                Me("FlatMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property KeepLuminance() As Boolean
            Get
                Return CType(Me("KeepLuminance"),Boolean)
            End Get
            Set
                Me("KeepLuminance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("800")>  _
        Public Property frmFlat_Width() As Integer
            Get
                Return CType(Me("frmFlat_Width"),Integer)
            End Get
            Set
                Me("frmFlat_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property frmFlat_Height() As String
            Get
                Return CType(Me("frmFlat_Height"),String)
            End Get
            Set
                Me("frmFlat_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property EdgeChannel() As Integer
            Get
                Return CType(Me("EdgeChannel"),Integer)
            End Get
            Set
                Me("EdgeChannel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property StarSharpLevelR() As Integer
            Get
                Return CType(Me("StarSharpLevelR"),Integer)
            End Get
            Set
                Me("StarSharpLevelR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property StarSharpLevelG() As Integer
            Get
                Return CType(Me("StarSharpLevelG"),Integer)
            End Get
            Set
                Me("StarSharpLevelG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property StarSharpLevelB() As Integer
            Get
                Return CType(Me("StarSharpLevelB"),Integer)
            End Get
            Set
                Me("StarSharpLevelB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarBrightLevelR() As Integer
            Get
                Return CType(Me("StarBrightLevelR"),Integer)
            End Get
            Set
                Me("StarBrightLevelR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarBrightLevelG() As Integer
            Get
                Return CType(Me("StarBrightLevelG"),Integer)
            End Get
            Set
                Me("StarBrightLevelG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarBrightLevelB() As Integer
            Get
                Return CType(Me("StarBrightLevelB"),Integer)
            End Get
            Set
                Me("StarBrightLevelB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property StarSharpRGBRelation() As Boolean
            Get
                Return CType(Me("StarSharpRGBRelation"),Boolean)
            End Get
            Set
                Me("StarSharpRGBRelation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("16")>  _
        Public Property GenerateFlatDivNum() As Integer
            Get
                Return CType(Me("GenerateFlatDivNum"),Integer)
            End Get
            Set
                Me("GenerateFlatDivNum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarSoftSize() As Integer
            Get
                Return CType(Me("StarSoftSize"),Integer)
            End Get
            Set
                Me("StarSoftSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarSoftBrightLevel() As Integer
            Get
                Return CType(Me("StarSoftBrightLevel"),Integer)
            End Get
            Set
                Me("StarSoftBrightLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property frmStarSoft() As String
            Get
                Return CType(Me("frmStarSoft"),String)
            End Get
            Set
                Me("frmStarSoft") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property frmStarSharp() As String
            Get
                Return CType(Me("frmStarSharp"),String)
            End Get
            Set
                Me("frmStarSharp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QC_Caption() As String
            Get
                Return CType(Me("QC_Caption"),String)
            End Get
            Set
                Me("QC_Caption") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property QC_DivCount() As Integer
            Get
                Return CType(Me("QC_DivCount"),Integer)
            End Get
            Set
                Me("QC_DivCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("256")>  _
        Public Property QC_PanelSize() As Integer
            Get
                Return CType(Me("QC_PanelSize"),Integer)
            End Get
            Set
                Me("QC_PanelSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property QC_BorderSize() As Integer
            Get
                Return CType(Me("QC_BorderSize"),Integer)
            End Get
            Set
                Me("QC_BorderSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("メイリオ")>  _
        Public Property QC_FontName() As String
            Get
                Return CType(Me("QC_FontName"),String)
            End Get
            Set
                Me("QC_FontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9")>  _
        Public Property QC_FontSize() As Single
            Get
                Return CType(Me("QC_FontSize"),Single)
            End Get
            Set
                Me("QC_FontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property QC_FontStyle() As Integer
            Get
                Return CType(Me("QC_FontStyle"),Integer)
            End Get
            Set
                Me("QC_FontStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("16776960")>  _
        Public Property QC_FontColor() As Integer
            Get
                Return CType(Me("QC_FontColor"),Integer)
            End Get
            Set
                Me("QC_FontColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property MinimumStarSize() As Integer
            Get
                Return CType(Me("MinimumStarSize"),Integer)
            End Get
            Set
                Me("MinimumStarSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property MainWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("MainWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("MainWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property MainWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("MainWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("MainWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLevelWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLevelWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLevelWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLevelWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmLevelWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmLevelWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmFlatWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmFlatWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmFlatWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1102, 837")>  _
        Public Property frmFlatWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmFlatWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmFlatWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmGenerateFlatWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmGenerateFlatWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmGenerateFlatWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmGenerateFlatWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmGenerateFlatWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmGenerateFlatWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmCorrectTrackErrWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmCorrectTrackErrWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmCorrectTrackErrWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmCorrectTrackErrWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmCorrectTrackErrWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmCorrectTrackErrWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmGradientWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmGradientWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmGradientWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmGradientWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmGradientWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmGradientWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property MaximumStarSize() As Integer
            Get
                Return CType(Me("MaximumStarSize"),Integer)
            End Get
            Set
                Me("MaximumStarSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HilightWarning() As Boolean
            Get
                Return CType(Me("HilightWarning"),Boolean)
            End Get
            Set
                Me("HilightWarning") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BiasLevel() As Integer
            Get
                Return CType(Me("BiasLevel"),Integer)
            End Get
            Set
                Me("BiasLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CaptionData() As String
            Get
                Return CType(Me("CaptionData"),String)
            End Get
            Set
                Me("CaptionData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FitsNeverAutoBaseLevel() As Boolean
            Get
                Return CType(Me("FitsNeverAutoBaseLevel"),Boolean)
            End Get
            Set
                Me("FitsNeverAutoBaseLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property RSP_ThresholdLow() As Integer
            Get
                Return CType(Me("RSP_ThresholdLow"),Integer)
            End Get
            Set
                Me("RSP_ThresholdLow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("95")>  _
        Public Property RSP_ThresholdHigh() As Integer
            Get
                Return CType(Me("RSP_ThresholdHigh"),Integer)
            End Get
            Set
                Me("RSP_ThresholdHigh") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property RSP_Output() As Integer
            Get
                Return CType(Me("RSP_Output"),Integer)
            End Get
            Set
                Me("RSP_Output") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DDPMethod() As Integer
            Get
                Return CType(Me("DDPMethod"),Integer)
            End Get
            Set
                Me("DDPMethod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarSoftBrightStarBrightness() As String
            Get
                Return CType(Me("StarSoftBrightStarBrightness"),String)
            End Get
            Set
                Me("StarSoftBrightStarBrightness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StarDetectFinishPreview() As Boolean
            Get
                Return CType(Me("StarDetectFinishPreview"),Boolean)
            End Get
            Set
                Me("StarDetectFinishPreview") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1024, 720")>  _
        Public Property frmSoftFilterSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmSoftFilterSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmSoftFilterSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmSoftFilterLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmSoftFilterLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmSoftFilterLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StarSoftSaturation() As Integer
            Get
                Return CType(Me("StarSoftSaturation"),Integer)
            End Get
            Set
                Me("StarSoftSaturation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StarDetectSetting1() As String
            Get
                Return CType(Me("StarDetectSetting1"),String)
            End Get
            Set
                Me("StarDetectSetting1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StarDetectSetting2() As String
            Get
                Return CType(Me("StarDetectSetting2"),String)
            End Get
            Set
                Me("StarDetectSetting2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StarDetectSetting3() As String
            Get
                Return CType(Me("StarDetectSetting3"),String)
            End Get
            Set
                Me("StarDetectSetting3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ｍ<tab:Reset>イ")>  _
        Public Property StarDetectSetting4() As String
            Get
                Return CType(Me("StarDetectSetting4"),String)
            End Get
            Set
                Me("StarDetectSetting4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ｍ<tab:Reset>イ")>  _
        Public Property StarDetectSetting5() As String
            Get
                Return CType(Me("StarDetectSetting5"),String)
            End Get
            Set
                Me("StarDetectSetting5") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmProtectMaskPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmProtectMaskPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmProtectMaskPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmProtectMaskSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmProtectMaskSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmProtectMaskSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftFilterSetting1() As String
            Get
                Return CType(Me("SoftFilterSetting1"),String)
            End Get
            Set
                Me("SoftFilterSetting1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftFilterSetting2() As String
            Get
                Return CType(Me("SoftFilterSetting2"),String)
            End Get
            Set
                Me("SoftFilterSetting2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftFilterSetting3() As String
            Get
                Return CType(Me("SoftFilterSetting3"),String)
            End Get
            Set
                Me("SoftFilterSetting3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ｍ<tab:Reset>イ")>  _
        Public Property SoftFilterSetting4() As String
            Get
                Return CType(Me("SoftFilterSetting4"),String)
            End Get
            Set
                Me("SoftFilterSetting4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ｍ<tab:Reset>イ")>  _
        Public Property SoftFilterSetting5() As String
            Get
                Return CType(Me("SoftFilterSetting5"),String)
            End Get
            Set
                Me("SoftFilterSetting5") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LevelSetting1() As String
            Get
                Return CType(Me("LevelSetting1"),String)
            End Get
            Set
                Me("LevelSetting1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LevelSetting2() As String
            Get
                Return CType(Me("LevelSetting2"),String)
            End Get
            Set
                Me("LevelSetting2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LevelSetting3() As String
            Get
                Return CType(Me("LevelSetting3"),String)
            End Get
            Set
                Me("LevelSetting3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ｍ<tab:Reset>イ")>  _
        Public Property LevelSetting4() As String
            Get
                Return CType(Me("LevelSetting4"),String)
            End Get
            Set
                Me("LevelSetting4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ｍ<tab:Reset>イ")>  _
        Public Property LevelSetting5() As String
            Get
                Return CType(Me("LevelSetting5"),String)
            End Get
            Set
                Me("LevelSetting5") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property GenerateFlatGaussRadius() As Integer
            Get
                Return CType(Me("GenerateFlatGaussRadius"),Integer)
            End Get
            Set
                Me("GenerateFlatGaussRadius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property RSP_DIV() As Integer
            Get
                Return CType(Me("RSP_DIV"),Integer)
            End Get
            Set
                Me("RSP_DIV") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RecentPath() As String
            Get
                Return CType(Me("RecentPath"),String)
            End Get
            Set
                Me("RecentPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmToneCurvePos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmToneCurvePos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmToneCurvePos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmToneCurveSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmToneCurveSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmToneCurveSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmColorMappingPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmColorMappingPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmColorMappingPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmColorMappingSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmColorMappingSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmColorMappingSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AOO_R_Ha_blend() As Single
            Get
                Return CType(Me("AOO_R_Ha_blend"),Single)
            End Get
            Set
                Me("AOO_R_Ha_blend") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property TiltingSensorSize() As Integer
            Get
                Return CType(Me("TiltingSensorSize"),Integer)
            End Get
            Set
                Me("TiltingSensorSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1600")>  _
        Public Property TIltingPixelCount() As Integer
            Get
                Return CType(Me("TIltingPixelCount"),Integer)
            End Get
            Set
                Me("TIltingPixelCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property TiltingMountRadius() As Integer
            Get
                Return CType(Me("TiltingMountRadius"),Integer)
            End Get
            Set
                Me("TiltingMountRadius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchSourceFile() As String
            Get
                Return CType(Me("BatchSourceFile"),String)
            End Get
            Set
                Me("BatchSourceFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchTargetFile() As String
            Get
                Return CType(Me("BatchTargetFile"),String)
            End Get
            Set
                Me("BatchTargetFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchSaveForlder() As String
            Get
                Return CType(Me("BatchSaveForlder"),String)
            End Get
            Set
                Me("BatchSaveForlder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BatchConstCheck() As Boolean
            Get
                Return CType(Me("BatchConstCheck"),Boolean)
            End Get
            Set
                Me("BatchConstCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BatchConstEnzan() As Integer
            Get
                Return CType(Me("BatchConstEnzan"),Integer)
            End Get
            Set
                Me("BatchConstEnzan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchFileCheck() As Boolean
            Get
                Return CType(Me("BatchFileCheck"),Boolean)
            End Get
            Set
                Me("BatchFileCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BatchFileEnzan() As Integer
            Get
                Return CType(Me("BatchFileEnzan"),Integer)
            End Get
            Set
                Me("BatchFileEnzan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchConst() As String
            Get
                Return CType(Me("BatchConst"),String)
            End Get
            Set
                Me("BatchConst") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCorrectCoolPixel() As Boolean
            Get
                Return CType(Me("BatchCorrectCoolPixel"),Boolean)
            End Get
            Set
                Me("BatchCorrectCoolPixel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchPixelPattern() As Boolean
            Get
                Return CType(Me("BatchPixelPattern"),Boolean)
            End Get
            Set
                Me("BatchPixelPattern") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property BatchIteration() As Integer
            Get
                Return CType(Me("BatchIteration"),Integer)
            End Get
            Set
                Me("BatchIteration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StackTargetFile() As String
            Get
                Return CType(Me("StackTargetFile"),String)
            End Get
            Set
                Me("StackTargetFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property StackOutputTab() As Integer
            Get
                Return CType(Me("StackOutputTab"),Integer)
            End Get
            Set
                Me("StackOutputTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StackStartBrightness() As Integer
            Get
                Return CType(Me("StackStartBrightness"),Integer)
            End Get
            Set
                Me("StackStartBrightness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property StackLiveViewInterval() As Integer
            Get
                Return CType(Me("StackLiveViewInterval"),Integer)
            End Get
            Set
                Me("StackLiveViewInterval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0,100,100,100")>  _
        Public Property StackGradationSplineData() As String
            Get
                Return CType(Me("StackGradationSplineData"),String)
            End Get
            Set
                Me("StackGradationSplineData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property StackMethod() As Integer
            Get
                Return CType(Me("StackMethod"),Integer)
            End Get
            Set
                Me("StackMethod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RSP_ddp1() As Boolean
            Get
                Return CType(Me("RSP_ddp1"),Boolean)
            End Get
            Set
                Me("RSP_ddp1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RSP_ddp2() As Boolean
            Get
                Return CType(Me("RSP_ddp2"),Boolean)
            End Get
            Set
                Me("RSP_ddp2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RSP_OnlyMaskArea() As Boolean
            Get
                Return CType(Me("RSP_OnlyMaskArea"),Boolean)
            End Get
            Set
                Me("RSP_OnlyMaskArea") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FileRename() As String
            Get
                Return CType(Me("FileRename"),String)
            End Get
            Set
                Me("FileRename") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmShadingWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmShadingWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmShadingWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmShadingWindowPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmShadingWindowPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmShadingWindowPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BiasFile() As String
            Get
                Return CType(Me("BiasFile"),String)
            End Get
            Set
                Me("BiasFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DarkFile() As String
            Get
                Return CType(Me("DarkFile"),String)
            End Get
            Set
                Me("DarkFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FlatFile() As String
            Get
                Return CType(Me("FlatFile"),String)
            End Get
            Set
                Me("FlatFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property OutputFolder() As String
            Get
                Return CType(Me("OutputFolder"),String)
            End Get
            Set
                Me("OutputFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmBatchCorrectPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmBatchCorrectPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmBatchCorrectPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmBatchCorrectSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmBatchCorrectSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmBatchCorrectSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShadingOriginalFilename() As String
            Get
                Return CType(Me("ShadingOriginalFilename"),String)
            End Get
            Set
                Me("ShadingOriginalFilename") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseShading() As Boolean
            Get
                Return CType(Me("UseShading"),Boolean)
            End Get
            Set
                Me("UseShading") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ShadingStarLevel() As Integer
            Get
                Return CType(Me("ShadingStarLevel"),Integer)
            End Get
            Set
                Me("ShadingStarLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ShadingThreshhold() As Integer
            Get
                Return CType(Me("ShadingThreshhold"),Integer)
            End Get
            Set
                Me("ShadingThreshhold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property ShadingAutoExpandDotsPercent() As Integer
            Get
                Return CType(Me("ShadingAutoExpandDotsPercent"),Integer)
            End Get
            Set
                Me("ShadingAutoExpandDotsPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShadingAutoGradient() As Boolean
            Get
                Return CType(Me("ShadingAutoGradient"),Boolean)
            End Get
            Set
                Me("ShadingAutoGradient") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShadingAutoDebayer() As Boolean
            Get
                Return CType(Me("ShadingAutoDebayer"),Boolean)
            End Get
            Set
                Me("ShadingAutoDebayer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShadingOutputFolder() As String
            Get
                Return CType(Me("ShadingOutputFolder"),String)
            End Get
            Set
                Me("ShadingOutputFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ShadingOutputFormat() As Integer
            Get
                Return CType(Me("ShadingOutputFormat"),Integer)
            End Get
            Set
                Me("ShadingOutputFormat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("80")>  _
        Public Property ShadingGaussRad() As Integer
            Get
                Return CType(Me("ShadingGaussRad"),Integer)
            End Get
            Set
                Me("ShadingGaussRad") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CalibrationBiasFiles() As String
            Get
                Return CType(Me("CalibrationBiasFiles"),String)
            End Get
            Set
                Me("CalibrationBiasFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CalibrationDarkFiles() As String
            Get
                Return CType(Me("CalibrationDarkFiles"),String)
            End Get
            Set
                Me("CalibrationDarkFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CalibrationFlatFiles() As String
            Get
                Return CType(Me("CalibrationFlatFiles"),String)
            End Get
            Set
                Me("CalibrationFlatFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CalibrationShadingFiles() As String
            Get
                Return CType(Me("CalibrationShadingFiles"),String)
            End Get
            Set
                Me("CalibrationShadingFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseBias() As Boolean
            Get
                Return CType(Me("UseBias"),Boolean)
            End Get
            Set
                Me("UseBias") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseDark() As Boolean
            Get
                Return CType(Me("UseDark"),Boolean)
            End Get
            Set
                Me("UseDark") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseFlat() As Boolean
            Get
                Return CType(Me("UseFlat"),Boolean)
            End Get
            Set
                Me("UseFlat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShadingLastTargetFilename() As String
            Get
                Return CType(Me("ShadingLastTargetFilename"),String)
            End Get
            Set
                Me("ShadingLastTargetFilename") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchCalibrationOutputPath() As String
            Get
                Return CType(Me("BatchCalibrationOutputPath"),String)
            End Get
            Set
                Me("BatchCalibrationOutputPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCalibrationOverwrite() As Boolean
            Get
                Return CType(Me("BatchCalibrationOverwrite"),Boolean)
            End Get
            Set
                Me("BatchCalibrationOverwrite") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BayerPattern() As Integer
            Get
                Return CType(Me("BayerPattern"),Integer)
            End Get
            Set
                Me("BayerPattern") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchCalibrationHistory() As String
            Get
                Return CType(Me("BatchCalibrationHistory"),String)
            End Get
            Set
                Me("BatchCalibrationHistory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BatchCalibrationCalcNumber() As String
            Get
                Return CType(Me("BatchCalibrationCalcNumber"),String)
            End Get
            Set
                Me("BatchCalibrationCalcNumber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCalibrationCalc() As Boolean
            Get
                Return CType(Me("BatchCalibrationCalc"),Boolean)
            End Get
            Set
                Me("BatchCalibrationCalc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BatchCalibrationCalcKind() As Integer
            Get
                Return CType(Me("BatchCalibrationCalcKind"),Integer)
            End Get
            Set
                Me("BatchCalibrationCalcKind") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShadingByDivide() As Boolean
            Get
                Return CType(Me("ShadingByDivide"),Boolean)
            End Get
            Set
                Me("ShadingByDivide") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StarNetFolder() As String
            Get
                Return CType(Me("StarNetFolder"),String)
            End Get
            Set
                Me("StarNetFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCalibrationCoolPixel() As Boolean
            Get
                Return CType(Me("BatchCalibrationCoolPixel"),Boolean)
            End Get
            Set
                Me("BatchCalibrationCoolPixel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCalibrationHotPixel() As Boolean
            Get
                Return CType(Me("BatchCalibrationHotPixel"),Boolean)
            End Get
            Set
                Me("BatchCalibrationHotPixel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property BatchCalibrationHotPixelIteration() As Integer
            Get
                Return CType(Me("BatchCalibrationHotPixelIteration"),Integer)
            End Get
            Set
                Me("BatchCalibrationHotPixelIteration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property BatchCalibrationCoolPixelIteration() As Integer
            Get
                Return CType(Me("BatchCalibrationCoolPixelIteration"),Integer)
            End Get
            Set
                Me("BatchCalibrationCoolPixelIteration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property BatchCalibrationHotPixelThreshold() As String
            Get
                Return CType(Me("BatchCalibrationHotPixelThreshold"),String)
            End Get
            Set
                Me("BatchCalibrationHotPixelThreshold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property BatchCalibrationCoolPixelThreshold() As String
            Get
                Return CType(Me("BatchCalibrationCoolPixelThreshold"),String)
            End Get
            Set
                Me("BatchCalibrationCoolPixelThreshold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchCalibrationPresetName() As String
            Get
                Return CType(Me("BatchCalibrationPresetName"),String)
            End Get
            Set
                Me("BatchCalibrationPresetName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property StarNetGenerateStarImage() As Boolean
            Get
                Return CType(Me("StarNetGenerateStarImage"),Boolean)
            End Get
            Set
                Me("StarNetGenerateStarImage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AOO_G_OIII_blend() As Single
            Get
                Return CType(Me("AOO_G_OIII_blend"),Single)
            End Get
            Set
                Me("AOO_G_OIII_blend") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FocusAnalyzerBayer() As Boolean
            Get
                Return CType(Me("FocusAnalyzerBayer"),Boolean)
            End Get
            Set
                Me("FocusAnalyzerBayer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FocusAnalyzerBayerNumber() As Integer
            Get
                Return CType(Me("FocusAnalyzerBayerNumber"),Integer)
            End Get
            Set
                Me("FocusAnalyzerBayerNumber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Sample-*.fit")>  _
        Public Property FocusAnalyzerFilename() As String
            Get
                Return CType(Me("FocusAnalyzerFilename"),String)
            End Get
            Set
                Me("FocusAnalyzerFilename") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property FocusAnalyzerFocusStep() As Integer
            Get
                Return CType(Me("FocusAnalyzerFocusStep"),Integer)
            End Get
            Set
                Me("FocusAnalyzerFocusStep") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FocusAnalyzerFolder() As String
            Get
                Return CType(Me("FocusAnalyzerFolder"),String)
            End Get
            Set
                Me("FocusAnalyzerFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FocusAnalyzerStartPosition() As Integer
            Get
                Return CType(Me("FocusAnalyzerStartPosition"),Integer)
            End Get
            Set
                Me("FocusAnalyzerStartPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2000")>  _
        Public Property HotThreshold() As Integer
            Get
                Return CType(Me("HotThreshold"),Integer)
            End Get
            Set
                Me("HotThreshold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2000")>  _
        Public Property CoolThreshold() As Integer
            Get
                Return CType(Me("CoolThreshold"),Integer)
            End Get
            Set
                Me("CoolThreshold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RemoveHotPixels() As Boolean
            Get
                Return CType(Me("RemoveHotPixels"),Boolean)
            End Get
            Set
                Me("RemoveHotPixels") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RemoveCoolPixels() As Boolean
            Get
                Return CType(Me("RemoveCoolPixels"),Boolean)
            End Get
            Set
                Me("RemoveCoolPixels") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RemoveHotAndCoolPixelFolder() As String
            Get
                Return CType(Me("RemoveHotAndCoolPixelFolder"),String)
            End Get
            Set
                Me("RemoveHotAndCoolPixelFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property BatchShadingPower() As Double
            Get
                Return CType(Me("BatchShadingPower"),Double)
            End Get
            Set
                Me("BatchShadingPower") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmRemoveHotAndCoolPixel_Size() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmRemoveHotAndCoolPixel_Size"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmRemoveHotAndCoolPixel_Size") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmRemoveHotAndCoolPixel_Loc() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmRemoveHotAndCoolPixel_Loc"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmRemoveHotAndCoolPixel_Loc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property RemoveHotPixelsProcessingFlow() As Integer
            Get
                Return CType(Me("RemoveHotPixelsProcessingFlow"),Integer)
            End Get
            Set
                Me("RemoveHotPixelsProcessingFlow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RemoveHotPixelsOutputFolder() As String
            Get
                Return CType(Me("RemoveHotPixelsOutputFolder"),String)
            End Get
            Set
                Me("RemoveHotPixelsOutputFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BatchWatchFolderPath() As String
            Get
                Return CType(Me("BatchWatchFolderPath"),String)
            End Get
            Set
                Me("BatchWatchFolderPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FlatPowerStr() As String
            Get
                Return CType(Me("FlatPowerStr"),String)
            End Get
            Set
                Me("FlatPowerStr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100,0,0,0,100,0,0,0,100")>  _
        Public Property ChannelMixer1() As String
            Get
                Return CType(Me("ChannelMixer1"),String)
            End Get
            Set
                Me("ChannelMixer1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("70,20,0,20,60,20,0,0,100")>  _
        Public Property ChannelMixer2() As String
            Get
                Return CType(Me("ChannelMixer2"),String)
            End Get
            Set
                Me("ChannelMixer2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ChannelMixerHOO() As Integer
            Get
                Return CType(Me("ChannelMixerHOO"),Integer)
            End Get
            Set
                Me("ChannelMixerHOO") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("RGB")>  _
        Public Property ChannelMixerMode() As String
            Get
                Return CType(Me("ChannelMixerMode"),String)
            End Get
            Set
                Me("ChannelMixerMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5, 5")>  _
        Public Property MeasureDIvision() As Global.System.Drawing.Point
            Get
                Return CType(Me("MeasureDIvision"),Global.System.Drawing.Point)
            End Get
            Set
                Me("MeasureDIvision") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property MeasureDecimalSpace() As Integer
            Get
                Return CType(Me("MeasureDecimalSpace"),Integer)
            End Get
            Set
                Me("MeasureDecimalSpace") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCalibrationReduceHorizontalStripe() As Boolean
            Get
                Return CType(Me("BatchCalibrationReduceHorizontalStripe"),Boolean)
            End Get
            Set
                Me("BatchCalibrationReduceHorizontalStripe") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BatchCalibrationReduceVarticalStripe() As Boolean
            Get
                Return CType(Me("BatchCalibrationReduceVarticalStripe"),Boolean)
            End Get
            Set
                Me("BatchCalibrationReduceVarticalStripe") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.FlatAide.My.MySettings
            Get
                Return Global.FlatAide.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
