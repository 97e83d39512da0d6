' Stand-in for Office's command bars (Microsoft.Office.Core), which are not to be had here: bars,
' buttons, combo boxes and popups held in plain objects, with the members the parts call. Faces
' travel through the clipboard (CopyFace, PasteFace) as in Office.
Namespace Microsoft.Office.Core

    Public Enum MsoBarPosition
        msoBarTop = 1
    End Enum

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlComboBox = 4
        msoControlPopup = 10
    End Enum

    Public Enum MsoButtonStyle
        msoButtonIcon = 1
        msoButtonCaption = 2
        msoButtonIconAndCaption = 3
    End Enum

    Public Enum MsoComboStyle
        msoComboNormal = 0
    End Enum

    Public Enum MsoButtonState
        msoButtonUp = 0
    End Enum

    Public Class CommandBars
        Private m_bars As New List(Of CommandBar)

        Public ReadOnly Property Count() As Integer
            Get
                Return m_bars.Count
            End Get
        End Property

        ''' <summary>By position, counting from 1, or by name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBar
            Get
                ' A name that no bar has gives Nothing in this stub, unlike Office, which raises
                ' an error.
                If TypeOf Index Is String Then Return m_bars.FirstOrDefault(Function(b) b.Name = CStr(Index))
                Return m_bars(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add(Optional ByVal Name As Object = Nothing, Optional ByVal Position As Object = Nothing, Optional ByVal MenuBar As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBar
            ' Position, MenuBar and Temporary are ignored, and a name already in use makes a
            ' second bar, where Office raises an error.
            Dim bar As New CommandBar(Me, CStr(Name))
            m_bars.Add(bar)
            Return bar
        End Function

        Friend Sub Remove(ByVal bar As CommandBar)
            m_bars.Remove(bar)
        End Sub
    End Class

    Public Class CommandBar
        Private m_owner As CommandBars
        Private m_name As String
        Private m_controls As New CommandBarControls

        Friend Sub New(ByVal owner As CommandBars, ByVal name As String)
            m_owner = owner
            m_name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return m_controls
            End Get
        End Property

        Public Property Visible As Boolean

        Public Sub Delete()
            m_owner.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarControls
        Private m_controls As New List(Of CommandBarControl)

        Public ReadOnly Property Count() As Integer
            Get
                Return m_controls.Count
            End Get
        End Property

        ''' <summary>By position, counting from 1, or by caption.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBarControl
            Get
                ' A caption that no control has gives Nothing here; Office raises an error.
                If TypeOf Index Is String Then Return m_controls.FirstOrDefault(Function(c) c.Caption = CStr(Index))
                Return m_controls(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add(Optional ByVal Type As Object = MsoControlType.msoControlButton, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim control As CommandBarControl
            Select Case CType(Type, MsoControlType)
                Case MsoControlType.msoControlComboBox : control = New CommandBarComboBox
                Case MsoControlType.msoControlPopup : control = New CommandBarPopup
                Case Else : control = New CommandBarButton
            End Select
            ' Before, Id, Parameter and Temporary are ignored, so the control always goes last,
            ' where Office puts it ahead of the control at Before.
            m_controls.Add(control)
            Return control
        End Function
    End Class

    Public Class CommandBarControl
        Public Property Caption As String = ""
        Public Property TooltipText As String = ""
        Public Property Enabled As Boolean = True
        Public Property BeginGroup As Boolean
        Public Property Width As Integer
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Public Property Style As MsoButtonStyle
        Public Property State As MsoButtonState
        ''' <summary>The button's face.</summary>
        Public Property Picture As Image

        ''' <summary>Clicks the button: raises Click, as Office does.</summary>
        Public Sub Execute()
            Dim cancel As Boolean = False
            RaiseEvent Click(Me, cancel)
        End Sub

        Public Sub CopyFace()
            Clipboard.SetDataObject(New DataObject(DataFormats.Bitmap, Picture), True)
        End Sub

        ''' <summary>
        ''' Takes the face from the clipboard. Mono's X11 clipboard gives no image back to the
        ''' process that put it there (seen here), so the image it holds is read from its store.
        ''' </summary>
        Public Sub PasteFace()
            Picture = CType(Clipboard.GetDataObject().GetData(DataFormats.Bitmap), Image)
            If Picture IsNot Nothing Then Return
            Dim flags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Instance
            Dim x11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
            Dim store As Object = If(x11 Is Nothing, Nothing, x11.GetField("Clipboard", flags).GetValue(Nothing))
            If store IsNot Nothing Then Picture = CType(store.GetType().GetMethod("GetImage", flags).Invoke(store, Nothing), Image)
        End Sub
    End Class

    Public Class CommandBarComboBox
        Inherits CommandBarControl
        Private m_list As New List(Of String)

        Public Event Change(ByVal Ctrl As CommandBarComboBox)

        Public Property Style As MsoComboStyle
        Public Property Text As String = ""

        Public ReadOnly Property ListCount() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>The list's entries, counting from 1.</summary>
        Public ReadOnly Property List(ByVal Index As Integer) As String
            Get
                Return m_list(Index - 1)
            End Get
        End Property

        Public Sub AddItem(ByVal Text As String)
            m_list.Add(Text)
        End Sub

        Public Sub Clear()
            m_list.Clear()
        End Sub

        ''' <summary>What the user's edit of the box does: raises Change.</summary>
        Public Sub Execute()
            RaiseEvent Change(Me)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl
        Private m_controls As New CommandBarControls

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return m_controls
            End Get
        End Property
    End Class

    Public Class COMAddIn
    End Class

    ''' <summary>The add-ins the host has loaded: none of its own here.</summary>
    Public Class COMAddIns
        Inherits List(Of COMAddIn)
    End Class

End Namespace
