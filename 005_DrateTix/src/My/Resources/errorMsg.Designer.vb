Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class errorMsg
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DrateTix.errorMsg", GetType(errorMsg).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべての検索リソースに対し、現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        '''<summary>
        '''  「CheckColumnName」のローカライズされた文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property CheckColumnName() As String
            Get
                Return ResourceManager.GetString("CheckColumnName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  「DateFormat」のローカライズされた文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property DateFormat() As String
            Get
                Return ResourceManager.GetString("DateFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  「NoData」のローカライズされた文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property NoData() As String
            Get
                Return ResourceManager.GetString("NoData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  「NoDataSelect」のローカライズされた文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property NoDataSelect() As String
            Get
                Return ResourceManager.GetString("NoDataSelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  「Noform」のローカライズされた文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property Noform() As String
            Get
                Return ResourceManager.GetString("Noform", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
