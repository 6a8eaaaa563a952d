Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Public Class AppResources

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DartTrainerApp.AppResources", GetType(AppResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Public Shared ReadOnly Property MainPageCancelButton() As String
            Get
                Return ResourceManager.GetString("MainPageCancelButton", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MainPageHintButton() As String
            Get
                Return ResourceManager.GetString("MainPageHintButton", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MainPageOut() As String
            Get
                Return ResourceManager.GetString("MainPageOut", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MainPageRestartButton() As String
            Get
                Return ResourceManager.GetString("MainPageRestartButton", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MainPageScore() As String
            Get
                Return ResourceManager.GetString("MainPageScore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MainPageTitle() As String
            Get
                Return ResourceManager.GetString("MainPageTitle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgFinalDart() As String
            Get
                Return ResourceManager.GetString("MsgFinalDart", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgFirstDartMessage() As String
            Get
                Return ResourceManager.GetString("MsgFirstDartMessage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgResultBusted() As String
            Get
                Return ResourceManager.GetString("MsgResultBusted", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgResultGoodThrows() As String
            Get
                Return ResourceManager.GetString("MsgResultGoodThrows", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgResultNoDouble() As String
            Get
                Return ResourceManager.GetString("MsgResultNoDouble", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgResultNoOut() As String
            Get
                Return ResourceManager.GetString("MsgResultNoOut", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgResultPerfectThrow() As String
            Get
                Return ResourceManager.GetString("MsgResultPerfectThrow", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgResultPerfectThrows() As String
            Get
                Return ResourceManager.GetString("MsgResultPerfectThrows", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgSecondDartAlternateOut() As String
            Get
                Return ResourceManager.GetString("MsgSecondDartAlternateOut", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgSecondDartMessage() As String
            Get
                Return ResourceManager.GetString("MsgSecondDartMessage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgSecondDartNoOutAvailable() As String
            Get
                Return ResourceManager.GetString("MsgSecondDartNoOutAvailable", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgSecondDartOutAvailable() As String
            Get
                Return ResourceManager.GetString("MsgSecondDartOutAvailable", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgSecondDartWarning() As String
            Get
                Return ResourceManager.GetString("MsgSecondDartWarning", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MsgTakeYourOut() As String
            Get
                Return ResourceManager.GetString("MsgTakeYourOut", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OutChartTitle() As String
            Get
                Return ResourceManager.GetString("OutChartTitle", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
