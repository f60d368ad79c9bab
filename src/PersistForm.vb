Imports System.Configuration

''' <summary>
''' Stores each form's values in My.Settings under the form's Name plus "_Width", "_Height",
''' "_Left", "_Top" and "_WindowState", so two forms with the same Name share one set of entries. A
''' stored -1 in size or position means the value was never saved.
''' </summary>
Public Class PersistForm

#Region "Private variables and objects"

    Private _frmForm As Form
    ''' <summary>
    ''' Stays False until LoadSettings finishes. LoadStateSetting on its own does not set it, so
    ''' SaveSettings writes nothing for a form that was only given its state. Because LoadSettings
    ''' uses On Error Resume Next, the flag is still set if a step there fails.
    ''' </summary>
    Private _bolIsLoaded As Boolean = false

#End Region

#Region "Constructors and destructors"

    ' #############################################################################################################################
    Public Sub New(ByVal theForm As Form)

        ' #############################################################################################################################

        MyBase.New()

        'save a reference to the form
        _frmForm = theForm
    End Sub

#End Region

#Region "Properties"

    ' #############################################################################################################################
    Public Property Form() As Form

        ' #############################################################################################################################
        'set property

        Get
            Return _frmForm

        End Get

        Set(ByVal Value As Form)
            _frmForm = Value
        End Set

    End Property

#End Region

#Region "Public Methods"

    ' #############################################################################################################################
    Public Sub LoadStateSetting(Optional alwaysMinimise As Boolean = False)

        ' #############################################################################################################################

        On Error Resume Next
        'this allows you to call this method after the InitializeComponent method has been called, typically in the
        'constructor of the form. Since we aren't able to save the state on close, calling this method allows you to save and
        'reload the State in a way that doesn't cause the form to flash; just passing True to LoadSettings would cause the form
        'to flash (but would preserve the State for next time it is started, since we can save it on close)
        _formStateLoad(_frmForm, alwaysMinimise)

    End Sub

    ' #############################################################################################################################
    Public Sub LoadSettings(Optional skipStateLoad As Boolean = True)

        ' #############################################################################################################################

        On Error Resume Next
        'load the height/width of the height for the form
        _formSizeLoad(_frmForm)
        'load the position of the form
        _formPositionLoad(_frmForm)
        'just to make sure the whole form is on screen we will check for off screen and
        'move accordingly
        CheckAndFixFormOffScreen()

        'need to adjust the window state AFTER the Form constructor has run.  If we set it before then the form will be shown on screen while it
        'could still be shifting controls around.  Passing True for skipStateLoad will prevent the form from loading and setting the state
        'at that time, but it will be loaded later
        If skipStateLoad = False Then
            _formStateLoad(_frmForm)
        End If

        'set _bolIsLoaded flag to true so this form's settings may be saved.
        _bolIsLoaded = True
    End Sub

    ' #############################################################################################################################
    Public Sub SaveSettings(Optional SaveSettingsToDisk As Boolean = False)

        ' #############################################################################################################################

        On Error Resume Next
        'save the height/width of the form (as well as save that the form is open for next time)
        'save the form position (Only once, since it works if it is open or closed!)
        'save the state (Minimized, Fullscreen, etc)
        'save the settings to disk

        'save all of the form properties (form *must* exist)
        'only do this if the form has been loaded...
        'If form has not yet been loaded then program exited before this form was
        'ever opened and thus we should not try to save anything
        If _bolIsLoaded Then
            ' Position and size are written only while the form is Normal, so a form closed
            ' maximized or minimized keeps its last normal bounds and restores to them. The state
            ' itself is always written.
            _formPositionSave(_frmForm)
            ' Each helper catches its own errors and shows a message box, so one failing entry
            ' does not stop the others from being written.
            _formSizeSave(_frmForm)
            _formStateSave(_frmForm)
            If SaveSettingsToDisk = True Then
                ' Only this call writes to disk. Without True the new values stay in My.Settings
                ' until something else saves them.
                My.Settings.Save()
            End If
        End If

    End Sub

#End Region

#Region "Private Methods"

    ' #############################################################################################################################
    Private Function isFormOnScreen() As Boolean

        ' #############################################################################################################################

        'this function determines if the form is off screen or not

        Dim formBounds As New Rectangle(_frmForm.Left, _frmForm.Top, _frmForm.Width, _frmForm.Height)

        Dim isOnScreen As Boolean = False  'ASSUME NOT ON SCREEN
        For Each s As Screen In System.Windows.Forms.Screen.AllScreens()
            Dim screenBounds As Rectangle = s.Bounds
            ' These tests only reject a screen the form lies wholly beside, above or below. Any
            ' overlap, even a shared edge, counts as on screen. For example Left=-500 and
            ' Width=400 give a right edge of -100, which is left of a screen starting at 0, so
            ' that screen does not count.
            Dim intersected As Boolean = True

            'set the object to FALSE if any part of it NOT inside the screen.
            'If part of the object would be off the screen then set return value to FALSE.
            If formBounds.Left + formBounds.Width < screenBounds.Left Then intersected = False
            If formBounds.Left > screenBounds.Left + screenBounds.Width Then intersected = False
            If formBounds.Top > screenBounds.Top + screenBounds.Height Then intersected = False
            If formBounds.Top + formBounds.Height < screenBounds.Top Then intersected = False
            If intersected Then isOnScreen = True
        Next s

        ' True if at least one screen passes. With no screens it stays False.
        Return isOnScreen

    End Function

    ' #############################################################################################################################
    Private Sub CheckAndFixFormOffScreen()

        ' #############################################################################################################################

        If Not isFormOnScreen() Then
            'form must be off screen, so move it
            _frmForm.Left = 0
            ' Both coordinates reset to (0,0), the top-left of the primary screen. The size is
            ' kept, so a large form can still reach past the right or bottom edge.
            _frmForm.Top = 0
        End If

    End Sub

    ' #############################################################################################################################
    Private Sub _formSizeSave(ByVal theForm As Form)

        ' #############################################################################################################################

        Try
            'Only save the size of the form if the form is in its normal state - if minimized or maximized then don't save
            'this allows the form to be restored to the position / size it was when it was last open and not minimized
            If theForm.WindowState = FormWindowState.Normal Then
                'save the width
                My.Settings(theForm.Name & "_Width") = theForm.Width

                'save the height
                My.Settings(theForm.Name & "_Height") = theForm.Height
            End If

        Catch ex As Exception
            MsgBox("Error saving form size for '" & theForm.Name & "': " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' #############################################################################################################################
    Private Sub _formStateLoad(ByVal theForm As Form, Optional ByVal alwaysMinimise As Boolean = False)

        ' #############################################################################################################################

        Dim intState As Integer

        Try
            If alwaysMinimise Then
                intState = FormWindowState.Minimized
                theForm.WindowState = intState
            Else
                ' Unlike size and position there is no -1 check here, so the stored value must
                ' already be a valid FormWindowState number (0 Normal, 1 Minimized, 2 Maximized),
                ' as written by _formStateSave.
                intState = My.Settings(theForm.Name + "_WindowState")

                'need to adjust the window state AFTER the Form constructor has run.
                theForm.WindowState = intState
            End If

            ' A form restored as minimized is also hidden, so it stays invisible until other code
            ' shows it again.
            If intState = FormWindowState.Minimized Then
                theForm.Hide()
            Else
                'nothing necessary...

            End If

        Catch ex As Exception
            theForm.ResumeLayout()
            MsgBox("Error loading form state for '" & theForm.Name & "': " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' #############################################################################################################################
    Private Sub _formStateSave(ByVal theForm As Form)

        ' #############################################################################################################################

        Try
            'save the state of the form for our next time opening (always save the state!)
            My.Settings(theForm.Name + "_WindowState") = Int(theForm.WindowState)
        Catch ex As Exception
            theForm.ResumeLayout()
            MsgBox("Error saving form state for '" & theForm.Name & "': " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' #############################################################################################################################
    Private Sub _formSizeLoad(ByVal theForm As Form, Optional ByVal theDefaultHeight As Long = -1, Optional ByVal theDefaultWidth As Long = -1, Optional ByVal overrideAutoFix As Boolean = False)

        ' #############################################################################################################################

        Dim lngHeight As Long
        Dim lngWidth As Long

        ' A default of -1 means "use the form's current size", and that fallback is used only when
        ' the stored setting is -1. Height and width fall back independently.
        Try
            'if a new setting then will be -1 after setting read so set to default height/width (which defaults to the 
            '  current height/width of the form - set in Design mode)
            'if default values are -1 then use the height/width fiven
            If theDefaultHeight = -1 Then
                lngHeight = theForm.Height
            Else
                lngHeight = theDefaultHeight
            End If

            If theDefaultWidth = -1 Then
                lngWidth = theForm.Width
            Else
                lngWidth = theDefaultWidth
            End If

            'Get the height of the form - first time will be -1 because it is a new setting - so set to the current
            ' form height/width
            If My.Settings(theForm.Name + "_Height") = -1 Then
                theForm.Height = lngHeight
            Else
                theForm.Height = My.Settings(theForm.Name + "_Height")
            End If

            If My.Settings(theForm.Name + "_Width") = -1 Then
                theForm.Width = lngWidth
            Else
                theForm.Width = My.Settings(theForm.Name + "_Width")
            End If
        Catch ex As Exception
            theForm.ResumeLayout()
            MsgBox("Error loading form size for '" & theForm.Name & "': " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' #############################################################################################################################
    Private Sub _formPositionSave(ByVal theForm As Form)

        ' #############################################################################################################################

        Try

            'save the position of the form (Only if it is in its normal state!)
            If theForm.WindowState = FormWindowState.Normal Then
                'save the left position of the form
                My.Settings(theForm.Name & "_Left") = theForm.Left
                'save the top position
                My.Settings(theForm.Name & "_Top") = theForm.Top
            End If

        Catch ex As Exception
            MsgBox("Error saving form position for '" & theForm.Name & "': " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' #############################################################################################################################
    Private Sub _formPositionLoad(ByVal theForm As Form, Optional ByVal defaultLeft As Long = -1, Optional ByVal defaultTop As Long = -1, Optional ByVal overrideAutoFix As Boolean = False)

        ' #############################################################################################################################

        Try

            ' Centring reads theForm.Width and Height, which is why LoadSettings loads size before
            ' position. Swapping them would centre on the designer size instead. It uses the whole
            ' primary screen Bounds, including any taskbar area. The halves can be fractional and
            ' round to even when stored in a Long: 1920/2 - 801/2 = 559.5 becomes 560.
            Dim defaultFormLeft As Long
            Dim defaultFormTop As Long
            'determine the Default left/top
            If defaultLeft = -1 Then
                'center the form on screen in the X direction
                defaultFormLeft = (Screen.PrimaryScreen.Bounds.Width / 2) - (theForm.Width / 2)
            Else
                defaultFormLeft = defaultLeft
            End If

            If defaultTop = -1 Then
                'center the form on screen in the Y direction
                defaultFormTop = (Screen.PrimaryScreen.Bounds.Height / 2) - (theForm.Height / 2)
            Else
                defaultFormTop = defaultTop
            End If

            ' Top and Left fall back separately, so a saved Top with an unsaved Left combines the
            ' saved value with the centred default.
            If My.Settings(theForm.Name & "_Top") = -1 Then
                theForm.Top = defaultFormTop
            Else
                theForm.Top = My.Settings(theForm.Name & "_Top")
            End If

            If My.Settings(theForm.Name & "_Left") = -1 Then
                theForm.Left = defaultFormLeft
            Else
                theForm.Left = My.Settings(theForm.Name & "_Left")
            End If
        Catch ex As Exception
            MsgBox("Error loading form position for '" & theForm.Name & "': " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

#End Region

End Class
