Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DataDesign.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  使用此强类型资源类为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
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
        
        Friend ReadOnly Property B24_书写() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_书写", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_保存() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_保存", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_修改() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_修改", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_全选() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_全选", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_创建() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_创建", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_删除() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_删除", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_刷新() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_刷新", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_取消() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_取消", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_向上() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_向上", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_向下() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_向下", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_向右() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_向右", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_向右1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_向右1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_向左() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_向左", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_备份() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_备份", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_复制() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_复制", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_密码() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_密码", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_导入() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_导入", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_导出() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_导出", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_撤消() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_撤消", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_更新() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_更新", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_添加() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_添加", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_清除() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_清除", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_确定() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_确定", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property b24_读取() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("b24_读取", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B24_链接() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B24_链接", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property back2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("back2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BlueTitle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BlueTitle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property comeon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("comeon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Design() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Design", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loading", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property yt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 前景1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("前景1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
