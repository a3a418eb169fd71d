Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class Resource_en
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AD60_App_2017.Resource_en", GetType(Resource_en).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property lblResult_APIcap1() As String
            Get
                Return ResourceManager.GetString("lblResult_APIcap1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_APIcap2() As String
            Get
                Return ResourceManager.GetString("lblResult_APIcap2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_AVGCcap() As String
            Get
                Return ResourceManager.GetString("lblResult_AVGCcap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_chemSyscap() As String
            Get
                Return ResourceManager.GetString("lblResult_chemSyscap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_NennCcap() As String
            Get
                Return ResourceManager.GetString("lblResult_NennCcap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_NennUcap() As String
            Get
                Return ResourceManager.GetString("lblResult_NennUcap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_NennWhcap() As String
            Get
                Return ResourceManager.GetString("lblResult_NennWhcap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_Result0to50() As String
            Get
                Return ResourceManager.GetString("lblResult_Result0to50", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_Result51to70() As String
            Get
                Return ResourceManager.GetString("lblResult_Result51to70", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_Result71to89() As String
            Get
                Return ResourceManager.GetString("lblResult_Result71to89", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_Resultcap() As String
            Get
                Return ResourceManager.GetString("lblResult_Resultcap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_ResultElse() As String
            Get
                Return ResourceManager.GetString("lblResult_ResultElse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblResult_StartUcap() As String
            Get
                Return ResourceManager.GetString("lblResult_StartUcap", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String10() As String
            Get
                Return ResourceManager.GetString("String10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String11() As String
            Get
                Return ResourceManager.GetString("String11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String12() As String
            Get
                Return ResourceManager.GetString("String12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String13() As String
            Get
                Return ResourceManager.GetString("String13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String14() As String
            Get
                Return ResourceManager.GetString("String14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String15() As String
            Get
                Return ResourceManager.GetString("String15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String16() As String
            Get
                Return ResourceManager.GetString("String16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String17() As String
            Get
                Return ResourceManager.GetString("String17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String18() As String
            Get
                Return ResourceManager.GetString("String18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String19() As String
            Get
                Return ResourceManager.GetString("String19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String2() As String
            Get
                Return ResourceManager.GetString("String2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String20() As String
            Get
                Return ResourceManager.GetString("String20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String21() As String
            Get
                Return ResourceManager.GetString("String21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String22() As String
            Get
                Return ResourceManager.GetString("String22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String23() As String
            Get
                Return ResourceManager.GetString("String23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String24() As String
            Get
                Return ResourceManager.GetString("String24", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String25() As String
            Get
                Return ResourceManager.GetString("String25", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String26() As String
            Get
                Return ResourceManager.GetString("String26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String27() As String
            Get
                Return ResourceManager.GetString("String27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String28() As String
            Get
                Return ResourceManager.GetString("String28", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String29() As String
            Get
                Return ResourceManager.GetString("String29", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String3() As String
            Get
                Return ResourceManager.GetString("String3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String30() As String
            Get
                Return ResourceManager.GetString("String30", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String31() As String
            Get
                Return ResourceManager.GetString("String31", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String32() As String
            Get
                Return ResourceManager.GetString("String32", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String33() As String
            Get
                Return ResourceManager.GetString("String33", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String34() As String
            Get
                Return ResourceManager.GetString("String34", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String35() As String
            Get
                Return ResourceManager.GetString("String35", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String36() As String
            Get
                Return ResourceManager.GetString("String36", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String37() As String
            Get
                Return ResourceManager.GetString("String37", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String38() As String
            Get
                Return ResourceManager.GetString("String38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String39() As String
            Get
                Return ResourceManager.GetString("String39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String4() As String
            Get
                Return ResourceManager.GetString("String4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String40() As String
            Get
                Return ResourceManager.GetString("String40", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String41() As String
            Get
                Return ResourceManager.GetString("String41", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String42() As String
            Get
                Return ResourceManager.GetString("String42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String43() As String
            Get
                Return ResourceManager.GetString("String43", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String44() As String
            Get
                Return ResourceManager.GetString("String44", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String45() As String
            Get
                Return ResourceManager.GetString("String45", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String46() As String
            Get
                Return ResourceManager.GetString("String46", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String47() As String
            Get
                Return ResourceManager.GetString("String47", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String48() As String
            Get
                Return ResourceManager.GetString("String48", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String49() As String
            Get
                Return ResourceManager.GetString("String49", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String5() As String
            Get
                Return ResourceManager.GetString("String5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String50() As String
            Get
                Return ResourceManager.GetString("String50", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String51() As String
            Get
                Return ResourceManager.GetString("String51", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String6() As String
            Get
                Return ResourceManager.GetString("String6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String7() As String
            Get
                Return ResourceManager.GetString("String7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String8() As String
            Get
                Return ResourceManager.GetString("String8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property String9() As String
            Get
                Return ResourceManager.GetString("String9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel1() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel2() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel3() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel4() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel5() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel5_Result0() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel5_Result0", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel5_Result121to250() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel5_Result121to250", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel5_Result1to120() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel5_Result1to120", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UcDisplayPanel5_Resultelse() As String
            Get
                Return ResourceManager.GetString("UcDisplayPanel5_Resultelse", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
