' Stand-in for the host utility library's base classes (PWUtil5), written from the add-in's calls:
' clsPWBase for add-in classes, ctrlPWBase for the controls that the host shows in its windows,
' frmBaseForm for dialogs.

''' <summary>Base of an add-in class: its descriptor and information, as the host reads them.</summary>
Public MustInherit Class clsPWBase
    Implements IPACTwareDescriptor, IPACTwareInfomation

    Protected MustOverride ReadOnly Property IPACTwareDescriptor_Id As String Implements IPACTwareDescriptor.Id
    Protected MustOverride ReadOnly Property IPACTwareDescriptor_ObjectTyp As PACTwareEnumObjectTyp Implements IPACTwareDescriptor.ObjectTyp
    Protected MustOverride ReadOnly Property IPACTwareInfomation_Name As String Implements IPACTwareInfomation.Name

    Public Overridable ReadOnly Property IPACTwareInfomation_Icon As Icon Implements IPACTwareInfomation.Icon
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return IPACTwareInfomation_Name
        End Get
    End Property

    ''' <summary>The version of the assembly that holds the add-in class.</summary>
    Public ReadOnly Property Version As String
        Get
            Return Me.GetType().Assembly.GetName().Version.ToString()
        End Get
    End Property
End Class

''' <summary>
''' Base of a control that the host puts into a window. The host sets Source, Wnd and Language and
''' calls Initialise; Unload when the window closes; a later change of Language calls OnLanguage.
''' </summary>
Public Class ctrlPWBase
    Inherits UserControl
    Implements IPACTwareDescriptor, IPACTwareInfomation

    Private m_Language As Integer
    Private m_Initialised As Boolean

    Public Property Source As Object
    Public Property Wnd As IPACTwareWindow

    Public Property Language As Integer
        Get
            Return m_Language
        End Get
        Set(ByVal value As Integer)
            Dim changed As Boolean = (value <> m_Language)
            m_Language = value
            If changed And m_Initialised Then OnLanguage()
        End Set
    End Property

    Protected Overridable ReadOnly Property IPACTwareDescriptor_Id As String Implements IPACTwareDescriptor.Id
        Get
            Return Me.GetType().FullName
        End Get
    End Property

    Protected Overridable ReadOnly Property IPACTwareDescriptor_ObjectTyp As PACTwareEnumObjectTyp Implements IPACTwareDescriptor.ObjectTyp
        Get
            Return PACTwareEnumObjectTyp.Unknown
        End Get
    End Property

    Protected Overridable ReadOnly Property IPACTwareInfomation_Name As String Implements IPACTwareInfomation.Name
        Get
            Return TypeName(Me)
        End Get
    End Property

    Public Overridable ReadOnly Property IPACTwareInfomation_Icon As Icon Implements IPACTwareInfomation.Icon
        Get
            Return Nothing
        End Get
    End Property

    Public Function Initialise() As Boolean
        m_Initialised = OnInitialized()
        Return m_Initialised
    End Function

    Public Function Unload() As Boolean
        m_Initialised = False
        Return OnUnload()
    End Function

    ''' <summary>Fails unless the host has given the control its source and window.</summary>
    Protected Overridable Function OnInitialized() As Boolean
        Return Source IsNot Nothing AndAlso Wnd IsNot Nothing
    End Function

    Protected Overridable Function OnUnload() As Boolean
        Return True
    End Function

    Protected Overridable Sub OnLanguage()
    End Sub
End Class

''' <summary>Base of the add-in's dialogs.</summary>
Public Class frmBaseForm
    Inherits Form
End Class
