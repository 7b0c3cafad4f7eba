' A Windows Forms dialog whose public fields carry a lot's values between this form and its
' caller, which can set or read them directly. Construction runs InitializeComponent, and Dispose
' releases the components container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmВводЛлот
    Inherits System.Windows.Forms.Form

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These two strings have no initializer, so they start as Nothing, while most other string
    ''' fields start empty.
    ''' </summary>
    Public cdLes_ As String
    Public nameLes_ As String
    Public aukNum As String = ""
    Public aukDate As String = ""
    Public aukLes As String = ""
    Public aukPer As String = ""
    Public lotNum As String = ""
    ''' <summary>
    ''' Decimal fields without initializers start at zero.
    ''' </summary>
    Public dogCount As Decimal
    Public dogDate1 As String = ""
    Public dogDate2 As String = ""
    Public lotOrg As String = ""
    Public Sqrl_ As Decimal
    Public Vol1 As Decimal
    Public Vol2 As Decimal
    Public cntEl As Decimal
    Public volEl As Decimal
    Public modeWood As String = ""
    Public Price1_ As Decimal
    Public Price2_ As Decimal
    Public Price3_ As Decimal
    Public Koef1_ As Decimal
    Public Koef2_ As Decimal
    Public Koef3_ As Decimal
    Public Koef4_ As Decimal
    Public lot_OPF As String = ""
    Public lot_INN As String = ""
    Public lot_Z As Integer = 0
    Public lot_PV As Boolean = False
    ''' <summary>
    ''' The open lots list, assigned by the caller; a list made here would never be shown or
    ''' disposed.
    ''' </summary>
    Public parent_ As frmЛоты
    Public mode_ As String = ""
    Public modelotOs As Boolean = True
    Public cdlotOs As String = ""

    Private bsGrid As BindingSource
    Private isLoad As Boolean = True
    Private strQueryView As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes base disposal run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call, and only when a container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
