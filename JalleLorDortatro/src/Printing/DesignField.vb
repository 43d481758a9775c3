' Provides the on-screen editor for one report field on a Design surface, backed by a
' SubClass.Field that holds the report data. Mouse and arrow-key handlers move or resize every
' selected field together. CheckPositions then clamps them to the page margins and copies X, Width
' and Height back into the Field. PlaceFieldInSection refiles the Field into the report section or
' group band under the control's Top, storing Y relative to that band. OnPaint draws the field's
' image, line, block or text plus a state-coloured outline, and the ICustomTypeDescriptor members
' limit what the property grid shows.
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Printing
	''' <summary>
	''' One instance serves as both the visual control and, through Compare, the comparer used to
	''' sort the parent's selected fields; the comparer keeps no instance state and reads only the
	''' shared SortOrder.
	''' </summary>
	Public Class DesignField
		Implements ICustomTypeDescriptor
		Implements System.Collections.Generic.IComparer(Of DesignField)

        ''' <summary>
        ''' The report model behind this control. Every grid property reads and writes it directly.
        ''' X, Width and Height are copied from the control by CheckPositions, OnMouseMove and the
        ''' blank-field constructor, while Y is written only by PlaceFieldInSection and is relative
        ''' to the section the field is filed in.
        ''' </summary>
        Private mField As New SubClass.Field
        ''' <summary>
        ''' Current mouse operation. OnMouseDown chooses it from the cursor shape, OnMouseMove acts
        ''' on it, and OnMouseUp and OnLostFocus reset it to None; OnDoubleClick sets Edit.
        ''' </summary>
        Private mMode As [Enum].FieldMode = [Enum].FieldMode.None
        ''' <summary>
        ''' Pointer position in this control's own coordinates at mouse down. During a move the
        ''' control shifts by the pointer's offset from this point, which puts the pointer back at
        ''' the same relative spot, so the grip never needs updating mid-drag.
        ''' </summary>
        Private mGrip As Point
        Private mSelected As Boolean
        Private mParent As Design
        ''' <summary>
        ''' Declared WithEvents so its LostFocus can end editing. It is only a child control while
        ''' an edit is in progress; EndEdit takes it out again.
        ''' </summary>
        Private WithEvents mTextBox As New RichTextBox

        ''' <summary>
        ''' Filtered property list built on the first GetProperties call and reused afterwards.
        ''' </summary>
        Private mPropertyDescriptorCollection As PropertyDescriptorCollection

        ''' <summary>
        ''' Distance in pixels from an edge within which the pointer counts as on that edge. The
        ''' tests use a strict less-than, so a point 3 px from the bottom qualifies and one 4 px
        ''' away does not.
        ''' </summary>
        Private Const GripSize As Integer = 4

        ''' <summary>
        ''' Shared by all instances. Compare reads it, so MenuItem_Click must set it before calling
        ''' Sort; XmlIgnore and Browsable keep it out of saved XML and the grid.
        ''' </summary>
        <XmlIgnore()>
        <Browsable(False)>
        Private Shared Property SortOrder As [Enum].SortOrder = [Enum].SortOrder.Vertically

        ''' <summary>
        ''' Shared size set by the "Use as default size" menu command to the size of the field that
        ''' was right-clicked.
        ''' </summary>
        <XmlIgnore()>
        <Browsable(False)>
        Shared Property DefaultSize As New Size

		''' <summary>
		''' Rebuilds a control for a Field that already exists. AdjustY is added to the stored Y,
		''' which reverses the subtraction in PlaceFieldInSection: a Field saved at Y 12 in a
		''' section located at 300 comes back with Top 312 when AdjustY is 300.
		''' </summary>
		Public Sub New(ByVal Design As Design, ByVal Field As SubClass.Field, ByVal AdjustY As Integer)

			Me.InitializeComponent()

			mParent = Design
			' Fields are kept out of Tab navigation; focus comes from clicks, which drive
			' selection in OnGotFocus.
			Me.TabStop = False
			Me.AutoScroll = False
            Me.DoubleBuffered = True
			' Insets the edit box 3 px from the left and 1 px from the top, matching the width
			' minus 4 and height minus 2 used when it is sized in OnDoubleClick.
			mTextBox.Top = 1
			mTextBox.Left = 3
            mTextBox.ScrollBars = RichTextBoxScrollBars.None
            mTextBox.BorderStyle = BorderStyle.None
            mTextBox.WordWrap = Field.WordWrap
            ' Lets the Tab key insert a tab character while editing, which the tab stops in
            ' OnPaint then lay out.
            mTextBox.AcceptsTab = True

            ' Takes the caller's Field object itself rather than a copy, so later edits through
            ' this control change that Field.
            mField = Field
			Me.Left = mField.X
			Me.Top = mField.Y + AdjustY
			Me.Height = mField.Height
            Me.Width = mField.Width


			' Only this constructor wires the Design's focus handler.
			AddHandler Me.GotFocus, AddressOf Design.Field_GotFocus

		End Sub

		''' <summary>
		''' Creates a blank field. The new Field takes its size and left edge from the control's
		''' current defaults; Y is not set here and stays unset until PlaceFieldInSection runs.
		''' </summary>
		Public Sub New(ByVal Design As Design)

			Me.InitializeComponent()

			mParent = Design
			Me.TabStop = False
			Me.AutoScroll = False
            Me.DoubleBuffered = True

			mTextBox.Top = 1
			mTextBox.Left = 3
            mTextBox.ScrollBars = RichTextBoxScrollBars.None
            mTextBox.BorderStyle = BorderStyle.None
            mTextBox.WordWrap = False

            mField.Height = Me.Height
			mField.Width = Me.Width
			mField.X = Me.Left
			
		End Sub

		''' <summary>
		''' A value of zero also makes OnPaint draw the design outline dashed, so a borderless field
		''' is still visible on the surface.
		''' </summary>
		<ComponentModel.Category("Appearance"), Description("Defines the point size of the border line for this field.  Zero means no border.")> _
		Public Property Border() As Integer
			Get
				Return (mField.Border)
			End Get
            Set(ByVal value As Integer)
                mField.Border = value
            End Set
		End Property

		<ComponentModel.Category("Data"), Description("When true, this field will not be printed if it contains no data.")> _
		Public Property HideIfEmpty() As Boolean
			Get
				Return mField.HideIfEmpty
			End Get
			Set(ByVal value As Boolean)
				mField.HideIfEmpty = value
			End Set
		End Property

		''' <summary>
		''' Returns the Field's own list, so the grid's collection editor adds and removes entries
		''' on the model directly.
		''' </summary>
		<ComponentModel.Category("Data"), Description("Replace a phrase with another if it appears in this field.")> _
		Public ReadOnly Property Conversions() As List(Of SubClass.Field.Conversion)
			Get
				Return mField.Conversions
			End Get
		End Property

		<ComponentModel.Category("Appearance"), Description("Will allow the field to grow in height if set to true to accomidate the string.")> _
		Public Property CanGrow() As Boolean
			Get
				Return mField.CanGrow
			End Get
			Set(ByVal value As Boolean)
				mField.CanGrow = value
			End Set
		End Property

		''' <summary>
		''' The Field stores opacity as a fraction held in a string. The getter shows it as a
		''' percentage, so a stored value of 0.5 shows as "50%".
		''' </summary>
		<ComponentModel.Category("Appearance"), Description("This field applies to images.  0% is completely see through.")> _
		Public Property Opacity() As String
			Get
				Return (CDbl(mField.Opacity) * 100) & "%"
			End Get
			Set(ByVal value As String)
				' Val reads the leading number and ignores the "%" sign: "75%" gives 75, which is
				' stored as 0.75. The two checks that follow clamp the result to 0 through 1, so
				' "150%" is stored as 1.
				mField.Opacity = CStr(CDbl(Val(value)) / 100)
				If CDbl(mField.Opacity) < 0 Then mField.Opacity = 0
                If CDbl(mField.Opacity) > 1 Then mField.Opacity = 1
            End Set
		End Property

		<ComponentModel.Category("Appearance"), Description("This will rotate a text field by the angle defined.")> _
		Public Property Rotation() As Double
			Get
				Return mField.Rotation
			End Get
			Set(ByVal value As Double)
                mField.Rotation = value
                ' Negative angles wrap into the positive range; -90 is stored as 270.
                If mField.Rotation < 0 Then mField.Rotation = 360 + mField.Rotation
                If CDbl(mField.Opacity) > 360 Then mField.Rotation = 360 - mField.Rotation
            End Set
		End Property

		''' <summary>
		''' OnPaint turns this into evenly spaced tab stops. A value of zero or less leaves only a
		''' single tab stop.
		''' </summary>
		<ComponentModel.Category("Appearance"), Description("This defines the number of pixels between tabs in the string.")> _
		Public Property TabDistance() As Integer
			Get
				Return mField.TabDistance
			End Get
            Set(ByVal value As Integer)
                mField.TabDistance = value
            End Set
		End Property


		''' <summary>
		''' Numeric form of Opacity for code, hidden from the grid. It clamps the same way, so 1.2
		''' is stored as 1.
		''' </summary>
		<ComponentModel.Browsable(False)> _
		Public Property OpacityValue() As Single
			Get
				Return CSng(mField.Opacity)
			End Get
			Set(ByVal value As Single)
				mField.Opacity = CStr(value)
				If CDbl(mField.Opacity) < 0 Then mField.Opacity = 0
                If CDbl(mField.Opacity) > 1 Then mField.Opacity = 1
            End Set
		End Property

		''' <summary>
		''' A plain flag that does not repaint. Callers invalidate afterwards, and the mouse and
		''' focus handlers read mParent.SelectedFields right after changing it.
		''' </summary>
		Public Property Selected() As Boolean
			Get
				Return mSelected
			End Get
			Set(ByVal value As Boolean)
				mSelected = value
			End Set
		End Property

		Public Overrides Property Text() As String
			Get
				' Lines, boxes and images have no text; a control's Text is never Nothing (Mono's X11 window needs it).
				Return If(mField.Text, "")
			End Get
			Set(ByVal value As String)
				' Setting the text does not repaint; EndEdit calls this once the edit box has been
				' removed.
				mField.Text = value
			End Set
		End Property

		''' <summary>
		''' Font, ForeColor and BackColor are kept on the Field, which is what OnPaint draws from,
		''' so grid edits to them go straight into the report model.
		''' </summary>
		Public Overrides Property Font() As System.Drawing.Font
			Get
				Return mField.Font
			End Get
			Set(ByVal value As System.Drawing.Font)
				mField.Font = value
			End Set
		End Property

		Public Overrides Property ForeColor() As System.Drawing.Color
			Get
				Return mField.ForeColor
			End Get
			Set(ByVal value As System.Drawing.Color)
				mField.ForeColor = value
			End Set
		End Property

		Public Overrides Property BackColor() As System.Drawing.Color
			Get
				Return mField.BackColor
			End Get
			Set(ByVal value As System.Drawing.Color)
				mField.BackColor = value
			End Set
		End Property

		<ComponentModel.Category("Data"), Description("Static Image to display in this field.  The field type will automatically be changed to StaticImage")> _
		Public Property Image() As System.Drawing.Image
			Get
				Return mField.Image
			End Get
			Set(ByVal value As System.Drawing.Image)
				' Assigning an image switches the field to StaticImage, and assigning Nothing
				' switches it to String. Clone depends on this order when copying a field.
				mField.Image = value
				If mField.Image IsNot Nothing Then
					mField.Type = [Enum].FieldType.StaticImage
				Else
					mField.Type = [Enum].FieldType.String
				End If
			End Set
		End Property

		<ComponentModel.Category("Data"), Description("Defines this field's type.")> _
		Public Property Type() As [Enum].FieldType
			Get
				Return mField.Type
			End Get
            Set(ByVal value As [Enum].FieldType)
                mField.Type = value
                ' Any type other than StaticImage drops the stored image, so an image never
                ' survives on a text, line or block field.
                Select Case Me.Type
                    Case [Enum].FieldType.StaticImage
                    Case Else
                        mField.Image = Nothing
                End Select
            End Set
		End Property

		<ComponentModel.Category("Layout"), Description("Horizontal justification of Text or Image.")> _
		Public Property Justification() As [Enum].Justification
			Get
				Return mField.Justification
			End Get
            Set(ByVal value As [Enum].Justification)
                mField.Justification = value
                ' Repaints at once so the grid change is visible. Justification, VerticalAlignment
                ' and ImageLayout do this; the other setters do not.
                Me.Invalidate()
            End Set
		End Property

		<ComponentModel.Category("Layout"), Description("Vertical justification of Text or Image.")> _
		Public Property VerticalAlignment() As [Enum].VerticalAlignment
			Get
				Return mField.VerticalAlignment
			End Get
            Set(ByVal value As [Enum].VerticalAlignment)
                mField.VerticalAlignment = value
                Me.Invalidate()
            End Set
		End Property

		<ComponentModel.Category("Layout"), Description("Turns text word wrap on or off.")> _
		Public Property WordWrap() As Boolean
			Get
				Return mField.WordWrap
			End Get
            Set(ByVal value As Boolean)
                mField.WordWrap = value
                ' The edit box's WordWrap also decides whether OnPaint wraps the text, so both are
                ' kept in step.
                mTextBox.WordWrap = value

            End Set
		End Property

		<ComponentModel.Category("Layout"), Description("Defines how the image will crop, stretch, and zoom within the field boundaries.")> _
		Public Property ImageLayout() As [Enum].ImageLayout
			Get
				Return mField.ImageLayout
			End Get
            Set(ByVal value As [Enum].ImageLayout)
                mField.ImageLayout = value
                Me.Invalidate()
            End Set
		End Property

		'Anything that needs to handle the focus for this control should happen here
		Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
			MyBase.OnGotFocus(e)

			'Leave the selection alone if the user is ctrl-clicking
			If System.Windows.Forms.Control.ModifierKeys <> Windows.Forms.Keys.Control Then
				' A plain click on an unselected field clears every other selection and selects
				' only this field. Clicking a field that is already selected leaves a
				' multi-selection intact, so a group drag can start from any member.
				If Me.Selected = False Then
					For Each d As DesignField In mParent.SelectedFields
						d.Selected = False
						d.Invalidate()
					Next
					mParent.MultiSelected = False
					Me.Selected = True
				End If
			End If

            Me.Invalidate()

        End Sub

        'Anything that handles losing focus should happen here.
        Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
            MyBase.OnLostFocus(e)
            mMode = [Enum].FieldMode.None

            'Don't change the selection status if control is pressed
            If System.Windows.Forms.Control.ModifierKeys <> Windows.Forms.Keys.Control Then
                ' While several fields are selected, a member keeps its selection when focus moves
                ' to another member.
                If mParent.MultiSelected = False Then
                    Me.Selected = False
                End If
            End If

            Me.Invalidate()

        End Sub

        ''' <summary>
        ''' Arrow keys are normally taken for focus navigation. Returning True delivers them to
        ''' OnKeyDown, where they nudge the selection.
        ''' </summary>
        Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
            Select Case keyData
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' Each arrow press moves every selected field by one pixel. With Ctrl or Shift it resizes
        ''' instead: Up and Left shrink height and width, Down and Right grow them. After every step
        ''' CheckAllPositions clamps every field on the surface.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyDown(e)

            Select Case e.KeyCode
                Case Keys.Up
                    ' Modifiers must equal exactly one of the two keys; Ctrl+Shift together
                    ' matches neither, so it moves the fields instead of resizing them.
                    If e.Modifiers = Keys.Control Or e.Modifiers = Keys.Shift Then
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Height -= 1
                                .CheckAllPositions()
                                .Invalidate()
                            End With
                        Next
                    Else
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Top -= 1
                                .CheckAllPositions()
                                .PlaceFieldInSection()
                                .Invalidate()
                            End With
                        Next
                    End If
                    ' Each moved field is refiled above; this refiles this field after a resize.
                    PlaceFieldInSection()
                    Exit Sub
                Case Keys.Down
                    If e.Modifiers = Keys.Control Or e.Modifiers = Keys.Shift Then
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Height += 1
                                .CheckAllPositions()
                                .Invalidate()
                            End With
                        Next
                    Else
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Top += 1
                                .CheckAllPositions()
                                .PlaceFieldInSection()
                                .Invalidate()
                            End With
                        Next
                    End If
                    PlaceFieldInSection()
                    Exit Sub
                Case Keys.Left
                    If e.Modifiers = Keys.Control Or e.Modifiers = Keys.Shift Then
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Width -= 1
                                .CheckAllPositions()
                                .Invalidate()
                            End With
                        Next
                    Else
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                ' Horizontal moves do not refile the selected fields, because the
                                ' section depends only on Top; CheckPositions still updates X.
                                .Left -= 1
                                .CheckAllPositions()
                                .Invalidate()
                            End With
                        Next
                    End If
                    PlaceFieldInSection()
                    Exit Sub
                Case Keys.Right
                    If e.Modifiers = Keys.Control Or e.Modifiers = Keys.Shift Then
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Width += 1
                                .CheckAllPositions()
                                .Invalidate()
                            End With
                        Next
                    Else
                        For Each f As DesignField In mParent.SelectedFields
                            With f
                                .Left += 1
                                .CheckAllPositions()
                                .Invalidate()
                            End With
                        Next
                    End If
                    PlaceFieldInSection()
                    Exit Sub
            End Select
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyUp(e)

            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape deselects every selected field except the current one, then repaints
                    ' the whole surface so each outline updates.
                    For i As Integer = mParent.SelectedFields.Count - 1 To 0 Step -1
                        If mParent.SelectedFields(i) IsNot mParent.CurrentField Then mParent.SelectedFields(i).Selected = False
                    Next
                    mParent.Invalidate()
                Case Keys.C
                    If e.Control Then
                        ' Stores a reference, not a copy. A later paste clones the source as it is
                        ' at that moment, so edits made to it in between appear in the pasted
                        ' field.
                        mParent.CopyField = mParent.CurrentField
                    End If

                Case Keys.V
                    If e.Control And mParent.CopyField IsNot Nothing Then
                        ' Clone creates and registers the new field itself, so its return value is
                        ' not needed here.
                        mParent.CopyField.Clone()
                        mParent.Invalidate()
                        ' Clamps the freshly added field, along with all the others, into the
                        ' printable area.
                        Me.CheckAllPositions()

                    End If
                Case Keys.Delete
                    ' Runs backwards so the loop stays valid if removing controls shrinks
                    ' SelectedFields. Each field is taken out of its section before its image is
                    ' disposed and its control disposed, which also removes it, so it never
                    ' paints the disposed image.
                    For i As Integer = mParent.SelectedFields.Count - 1 To 0 Step -1
                        mParent.SelectedFields(i).RemoveFieldFromSection()
                        If mParent.SelectedFields(i).Image IsNot Nothing Then mParent.SelectedFields(i).Image.Dispose()
                        mParent.SelectedFields(i).Dispose()
                    Next
            End Select

        End Sub

        ''' <summary>
        ''' Opens in-place editing: the edit box is sized to fit inside the outline, loaded with the
        ''' current text and focused. When it loses focus, EndEdit writes its text back.
        ''' </summary>
        Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
            MyBase.OnDoubleClick(e)
            mMode = [Enum].FieldMode.Edit
            mTextBox.Width = Me.Width - 4
            mTextBox.Height = Me.Height - 2
            mTextBox.Text = Me.Text
            Me.Invalidate()

            Me.Controls.Add(mTextBox)
            mTextBox.Focus()
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseDown(e)
            mGrip.X = e.X
            mGrip.Y = e.Y

            If System.Windows.Forms.Control.ModifierKeys = Windows.Forms.Keys.Control Then
                mParent.MultiSelected = True
                Me.Selected = Not Me.Selected

                ' After a Ctrl-click toggle, if one field is left selected it becomes the current
                ' field and multi-select ends; if none are left, multi-select ends too.
                If mParent.SelectedFields.Count = 1 Then
                    mParent.MultiSelected = False
                    mParent.CurrentField = mParent.SelectedFields(0)
                    mParent.CurrentField.Invalidate()
                ElseIf mParent.SelectedFields.Count = 0 Then
                    mParent.MultiSelected = False
                End If
                ' When a Ctrl-click deselects this field while others stay selected, the first
                ' remaining field becomes current, so the current field is never an unselected
                ' one.
                If mParent.MultiSelected = True And Me.Selected = False Then
                    mParent.CurrentField = mParent.SelectedFields(0)
                    mParent.CurrentField.Invalidate()
                End If
            Else
                Me.Selected = True
                Me.Invalidate()
            End If


            ' The cursor shape was set by OnMouseMove while the mode was None, so it shows which
            ' edge or corner the pointer is on. The position tests below only decide between the
            ' two opposite edges of that shape. With SizeNS on a field 50 tall, Y 48 gives
            ' SizeBottom and Y 2 gives SizeTop.
            Select Case Me.Cursor
                Case Windows.Forms.Cursors.SizeNS
                    If Math.Abs(e.Location.Y - Me.Height) < GripSize Then
                        mMode = [Enum].FieldMode.SizeBottom
                    Else
                        mMode = [Enum].FieldMode.SizeTop
                    End If
                Case Windows.Forms.Cursors.SizeWE
                    If Math.Abs(e.Location.X - Me.Width) < GripSize Then
                        mMode = [Enum].FieldMode.SizeRight
                    Else
                        mMode = [Enum].FieldMode.SizeLeft
                    End If
                Case Windows.Forms.Cursors.SizeNWSE
                    ' Of the two corners that share the SizeNWSE cursor, only the top-left one has
                    ' both coordinates near zero; any other position is treated as the
                    ' bottom-right corner.
                    If e.Location.Y < GripSize And e.Location.X < GripSize Then
                        mMode = [Enum].FieldMode.SizeTopLeft
                    Else
                        mMode = [Enum].FieldMode.SizeBottomRight
                    End If
                Case Windows.Forms.Cursors.SizeNESW
                    ' Of the corners that share the SizeNESW cursor, the bottom-left one has Y
                    ' near the height and X near zero; any other position is treated as the
                    ' top-right corner.
                    If Math.Abs(e.Location.Y - Me.Height) < GripSize And e.Location.X < GripSize Then
                        mMode = [Enum].FieldMode.SizeBottomLeft
                    Else
                        mMode = [Enum].FieldMode.SizeTopRight
                    End If
                Case Else
                    ' Away from all edges, and whenever LockFieldSize has kept the cursor as an
                    ' arrow, a press starts a move, unless moving is locked.
                    If mParent.LockFieldLocation = False Then
                        mMode = [Enum].FieldMode.Move
                        Me.Cursor = System.Windows.Forms.Cursors.Hand
                    End If
            End Select
        End Sub

		Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
			MyBase.OnMouseMove(e)

			Dim diffY As Integer
			Dim diffX As Integer

            ' With no drag in progress, only the cursor is set. Later tests override earlier ones,
            ' so corners win over edges: at (1,1) the cursor becomes SizeNS, then SizeWE, and
            ' finally SizeNWSE.
            Select Case mMode
                Case [Enum].FieldMode.None
                    Me.Cursor = System.Windows.Forms.Cursors.Arrow
                    If mParent.LockFieldSize = False Then
                        If Math.Abs(e.Location.Y - Me.Height) < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeNS
                        If e.Location.Y < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeNS
                        If Math.Abs(e.Location.X - Me.Width) < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeWE
                        If e.Location.X < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeWE
                        If Math.Abs(e.Location.Y - Me.Height) < GripSize And Math.Abs(e.Location.X - Me.Width) < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                        If e.Location.Y < GripSize And e.Location.X < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                        If Math.Abs(e.Location.Y - Me.Height) < GripSize And e.Location.X < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeNESW
                        If e.Location.Y < GripSize And Math.Abs(e.Location.X - Me.Width) < GripSize Then Me.Cursor = System.Windows.Forms.Cursors.SizeNESW
                    End If
                ' Every selected field shifts by the same amount, so their spacing is kept.
                ' Nothing is clamped during the drag; OnMouseUp clamps and refiles.
                Case [Enum].FieldMode.Move
                    diffY = e.Y - mGrip.Y
                    diffX = e.X - mGrip.X
                    For Each f As DesignField In mParent.SelectedFields
                        With f
                            .Top += diffY
                            .Left += diffX
                        End With
                    Next

            End Select
            ' For bottom-edge modes the new height is simply the pointer's Y, since Y is measured
            ' from the top edge. It is clamped to the range 1 through DisplayedHeight.
            Select Case mMode
                Case [Enum].FieldMode.SizeBottomLeft, [Enum].FieldMode.SizeBottomRight, [Enum].FieldMode.SizeBottom
                    Dim y As Integer
                    y = e.Y
                    If y < 1 Then y = 1
                    If y > mParent.DisplayedHeight Then y = mParent.DisplayedHeight
                    Me.Height = y
            End Select

            ' For top-edge modes the height changes by the opposite of the pointer movement and
            ' Top moves by that movement, so the bottom edge stays fixed. Height 50, grip Y 2 and
            ' pointer Y -8 give height 60 and Top 10 higher.
            Select Case mMode
                Case [Enum].FieldMode.SizeTopLeft, [Enum].FieldMode.SizeTopRight, [Enum].FieldMode.SizeTop
                    Dim y As Integer = Me.Height
                    y -= (e.Y - mGrip.Y)
                    If y < 1 Then y = 1
                    If y > mParent.DisplayedHeight Then y = mParent.DisplayedHeight
                    Me.Height = y
                    Me.Top += e.Y - mGrip.Y
            End Select

            ' The four separate Select blocks let a corner mode apply one vertical rule and one
            ' horizontal rule in the same move.
            Select Case mMode
                Case [Enum].FieldMode.SizeBottomRight, [Enum].FieldMode.SizeTopRight, [Enum].FieldMode.SizeRight
                    Dim x As Integer = e.X
                    If x < 1 Then x = 1
                    If x > mParent.DisplayedWidth Then x = mParent.DisplayedWidth
                    Me.Width = x
            End Select

            Select Case mMode
                Case [Enum].FieldMode.SizeBottomLeft, [Enum].FieldMode.SizeTopLeft, [Enum].FieldMode.SizeLeft
                    Dim x As Integer = Me.Width
                    x -= (e.X - mGrip.X)

                    If x < 1 Then x = 1
                    If x > mParent.DisplayedWidth Then x = mParent.DisplayedWidth
                    Me.Width = x
                    Me.Left += e.X - mGrip.X
            End Select
            ' Only X, Width and Height are copied here. Y stays unchanged until
            ' PlaceFieldInSection works out the section-relative value.
            mField.Width = Me.Width
            mField.Height = Me.Height
            mField.X = Me.Left

            Me.Invalidate()

        End Sub


        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseUp(e)
            mGrip.X = e.X
            mGrip.Y = e.Y
            mMode = [Enum].FieldMode.None
            ' Clamping comes first, so the refiling below uses each field's final Top.
            CheckAllPositions()
            ' Every selected field moves with a drag, so each one is refiled.
            For Each f As DesignField In mParent.SelectedFields
                f.PlaceFieldInSection()
            Next
            ' Refiles this field as well, in case it is not among the selected fields.
            PlaceFieldInSection()
            Me.Invalidate()
        End Sub

		''' <summary>
		''' Keeps the control inside the printable area: the size is capped first, then the top-left
		''' corner is pushed inside the margins, then the far edges are pulled back by moving the
		''' field. A field that fits keeps its size. With DisplayedWidth 850 and margins of 50,
		''' Width is at most 751, Left at least 50, and Left plus Width at most 801.
		''' </summary>
		Public Sub CheckPositions()
			If Me.Width > mParent.DisplayedWidth - (mParent.Report.RightMargin + mParent.Report.LeftMargin) + 1 Then
				Me.Width = mParent.DisplayedWidth - (mParent.Report.RightMargin + mParent.Report.LeftMargin) + 1
			End If

			If Me.Height > mParent.DisplayedHeight - (mParent.Report.TopMargin + mParent.Report.BottomMargin) + 1 Then
				Me.Height = mParent.DisplayedHeight - (mParent.Report.TopMargin + mParent.Report.BottomMargin) + 1
			End If

			If Me.Top < mParent.Report.TopMargin Then Me.Top = mParent.Report.TopMargin
			If Me.Left < mParent.Report.LeftMargin Then Me.Left = mParent.Report.LeftMargin

			If Me.Top + Me.Height > mParent.DisplayedHeight - mParent.Report.BottomMargin + 1 Then
                Me.Top = mParent.DisplayedHeight - mParent.Report.BottomMargin - Me.Height + 1
			End If

			If Me.Left + Me.Width > mParent.DisplayedWidth - mParent.Report.RightMargin + 1 Then
				Me.Left = mParent.DisplayedWidth - mParent.Report.RightMargin - Me.Width + 1
			End If

			' The 5 px minimums are applied last, after the margin limits.
			If Me.Height < 5 Then Me.Height = 5
			If Me.Width < 5 Then Me.Width = 5
			mField.Width = Me.Width
			mField.Height = Me.Height
			mField.X = Me.Left
		End Sub

		Private Sub CheckAllPositions()
            ' Casts every child control of the Design to DesignField, so the surface must hold
            ' only fields for this loop to run.
            For Each d As DesignField In mParent.Controls
                d.CheckPositions()
            Next
		End Sub

        ''' <summary>
        ''' Removes the Field from every section, group header, detail and footer list rather than
        ''' finding its current place, so callers never need to track where it is filed.
        ''' </summary>
        Public Sub RemoveFieldFromSection()
            Dim g As SubClass.Group

            mParent.Report.ReportHeader.Fields.Remove(mField)
            mParent.Report.PageHeader.Fields.Remove(mField)
            mParent.Report.PageBody.Fields.Remove(mField)
            For Each g In mParent.Report.PageBody.Groups
                g.Header.Fields.Remove(mField)
                For Each d In g.Details
                    d.Fields.Remove(mField)
                Next
                g.Footer.Fields.Remove(mField)
            Next
            mParent.Report.ReportFooter.Fields.Remove(mField)
            mParent.Report.PageFooter.Fields.Remove(mField)

        End Sub

        Public Sub PlaceFieldInSection()
            Dim g As SubClass.Group

            ' Removing first means a field moved within the same section is not added to that
            ' section a second time.
            RemoveFieldFromSection()


            ' Sections are tested from the bottom of the page upward, and the first location at or
            ' above Top wins. This relies on the section locations increasing down the page. A Top
            ' above ReportHeaderLocation matches no case and leaves the Field in no section.
            Select Case Me.Top

                Case Is >= mParent.Report.PageFooterLocation 'Page Footer
                    mField.Y = Me.Top - mParent.Report.PageFooterLocation
                    mParent.Report.PageFooter.Fields.Add(mField)

                Case Is >= mParent.Report.ReportFooterLocation 'Report Footer
                    mField.Y = Me.Top - mParent.Report.ReportFooterLocation
                    mParent.Report.ReportFooter.Fields.Add(mField)

                Case Is >= mParent.Report.PageBodyLocation 'Page Body
                    'Check the groups
                    For Each g In mParent.Report.PageBody.Groups
                        ' A group spans from g.Top up to, but not including, g.Top plus g.Size.
                        ' Within it the header comes first, then the details totalling DetailSize,
                        ' then the footer.
                        If Me.Top >= g.Top And Me.Top < g.Top + g.Size Then
                            Select Case Me.Top
                                Case Is >= g.Top + g.Header.Size + g.DetailSize 'Group Footer
                                    mField.Y = Me.Top - (g.Top + g.Header.Size + g.DetailSize)
                                    g.Footer.Fields.Add(mField)
                                    Exit Sub
                                Case Is < g.Top + g.Header.Size 'Group Header
                                    mField.Y = Me.Top - g.Top
                                    g.Header.Fields.Add(mField)
                                    Exit Sub
                                Case Else
                                    ' Walks the details in order, keeping the running start t.
                                    ' With group Top 400, a header of 20 and two details of 30, a
                                    ' Top of 470 misses the first detail (420 to 449), lands in
                                    ' the second (450 to 479), and is stored with Y 20.
                                    Dim t As Integer = g.Top + g.Header.Size
                                    For Each d As SubClass.GroupDetail In g.Details
                                        If Me.Top < t + d.Size Then
                                            mField.Y = Me.Top - t
                                            d.Fields.Add(mField)
                                            Exit Sub
                                        End If
                                        t += d.Size
                                    Next
                            End Select
                        End If
                    Next
                    ' A body position that falls in no group, or past the last detail, goes to the
                    ' page body itself.
                    mField.Y = Me.Top - mParent.Report.PageBodyLocation
                    mParent.Report.PageBody.Fields.Add(mField)

                Case Is >= mParent.Report.PageHeaderLocation 'Page Header
                    mField.Y = Me.Top - mParent.Report.PageHeaderLocation
                    mParent.Report.PageHeader.Fields.Add(mField)

                Case Is >= mParent.Report.ReportHeaderLocation 'Report Header
                    mField.Y = Me.Top - mParent.Report.ReportHeaderLocation
                    mParent.Report.ReportHeader.Fields.Add(mField)
            End Select

        End Sub

		Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim strConvert As Boolean = True
            Dim leftOffset As Single
            Dim topOffset As Single
            Dim widthOffset As Single
            Dim heightOffset As Single

            Dim DashValues As Single() = {10.0F, 8.0F}

            ' The surface is cleared to white first, so the field is drawn on a white background
            ' whatever its BackColor.
            e.Graphics.Clear(Color.White)

            Select Case mField.Type
                Case [Enum].FieldType.StaticImage

                    ' The image is composed off-screen at the field's size, so the opacity below
                    ' applies to the finished picture in a single draw.
                    Dim mBitmap As New Bitmap(mField.Width, mField.Height)
                    Dim g As Graphics = Graphics.FromImage(mBitmap)

                    ' A StaticImage field with no image shows a red cross so it can still be seen
                    ' and selected.
                    If mField.Image Is Nothing Then
                        Dim p As New Pen(Brushes.Red, 2)
                        g.DrawLine(p, 0, 0, mField.Width, mField.Height)
                        g.DrawLine(p, 0, mField.Height, mField.Width, 0)
                    Else
                        Select Case mField.ImageLayout
                            Case [Enum].ImageLayout.Normal

                                ' In Normal layout an image wider than the field is cropped by
                                ' shifting the source rectangle, while a narrower one is placed by
                                ' shifting the destination. Field 100 and image 160 centred give a
                                ' source offset of 30, showing image columns 30 to 129; field 100
                                ' and image 60 right-justified give a destination offset of 40.
                                If mField.Width < mField.Image.Width Then
                                    Select Case mField.Justification
                                        Case [Enum].Justification.Right
                                            leftOffset = mField.Image.Width - mField.Width
                                        Case [Enum].Justification.Center
                                            leftOffset = (mField.Image.Width - mField.Width) / 2
                                    End Select
                                Else
                                    Select Case mField.Justification
                                        Case [Enum].Justification.Right
                                            widthOffset = mField.Width - mField.Image.Width
                                        Case [Enum].Justification.Center
                                            widthOffset = (mField.Width - mField.Image.Width) / 2
                                    End Select
                                End If

                                If mField.Height < mField.Image.Height Then
                                    Select Case mField.VerticalAlignment
                                        Case [Enum].VerticalAlignment.Bottom
                                            topOffset = mField.Image.Height - mField.Height
                                        Case [Enum].VerticalAlignment.Middle
                                            topOffset = (mField.Image.Height - mField.Height) / 2
                                    End Select
                                Else
                                    Select Case mField.VerticalAlignment
                                        Case [Enum].VerticalAlignment.Bottom
                                            heightOffset = mField.Height - mField.Image.Height
                                        Case [Enum].VerticalAlignment.Middle
                                            heightOffset = (mField.Height - mField.Image.Height) / 2
                                    End Select
                                End If

                                g.DrawImage(mField.Image, New Rectangle(widthOffset, heightOffset, mField.Width, mField.Height), New Rectangle(leftOffset, topOffset, mField.Width, mField.Height), GraphicsUnit.Pixel)

                            Case [Enum].ImageLayout.Stretch
                                g.DrawImage(mField.Image, 0, 0, mField.Width, mField.Height)

                            Case [Enum].ImageLayout.KeepAspectRatio

                                ' KeepAspectRatio scales by the smaller of the height and width
                                ' ratios so the whole image fits. A 200x100 field with a 400x100
                                ' image has ratios 1 and 0.5, so it is scaled by 0.5 to 200x50,
                                ' and Middle alignment gives a top offset of 25.
                                If mField.Height / mField.Image.Height < mField.Width / mField.Image.Width Then
                                    Select Case mField.Justification
                                        Case [Enum].Justification.Right
                                            leftOffset = mField.Width - mField.Image.Width * (mField.Height / mField.Image.Height)
                                        Case [Enum].Justification.Center
                                            leftOffset = (mField.Width - mField.Image.Width * (mField.Height / mField.Image.Height)) / 2
                                    End Select
                                    g.DrawImage(mField.Image, leftOffset, topOffset, CSng(mField.Image.Width * (mField.Height / mField.Image.Height)), CSng(mField.Height))
                                Else
                                    Select Case mField.VerticalAlignment
                                        Case [Enum].VerticalAlignment.Bottom
                                            topOffset = mField.Height - mField.Image.Height * (mField.Width / mField.Image.Width)
                                        Case [Enum].VerticalAlignment.Middle
                                            topOffset = (mField.Height - mField.Image.Height * (mField.Width / mField.Image.Width)) / 2
                                    End Select
                                    g.DrawImage(mField.Image, leftOffset, topOffset, CSng(mField.Width), CSng(mField.Image.Height * (mField.Width / mField.Image.Width)))

                                End If
                        End Select
                    End If


                    Dim i As New ImageAttributes

                    Dim PartialTransparent As New ColorMatrix
                    ' Matrix33 scales the alpha channel of each pixel, so opacity 0.5 halves every
                    ' pixel's alpha and 1 leaves the image unchanged.
                    PartialTransparent.Matrix33 = CSng(mField.Opacity)
                    i.SetColorMatrix(PartialTransparent, ColorMatrixFlag.Default)

                    e.Graphics.DrawImage(mBitmap, New Rectangle(0, 0, mBitmap.Width, mBitmap.Height), 0, 0, mField.Width, mField.Height, GraphicsUnit.Pixel, i)

                Case [Enum].FieldType.HLine
                    ' A horizontal line field is drawn across the vertical middle of the control
                    ' in the foreground colour.
                    e.Graphics.DrawLine(New Pen(mField.ForeColor), 0, CInt(mField.Height / 2), mField.Width, CInt(mField.Height / 2))
                Case [Enum].FieldType.Rectangle
                    e.Graphics.FillRectangle(New SolidBrush(mField.ForeColor), New Rectangle(0, 0, mField.Width, mField.Height))
                Case Else
                    Dim r As New StringFormat
                    Dim t() As Single
                    ' Wrapping follows the edit box's WordWrap, which the constructors and the
                    ' WordWrap property keep equal to the Field's setting.
                    If mTextBox.WordWrap Then
                        If strConvert Then
                            r.FormatFlags = r.FormatFlags And Not StringFormatFlags.NoWrap
                        End If
                    Else
                        r.FormatFlags = r.FormatFlags Or StringFormatFlags.NoWrap
                    End If
                    Select Case mField.Justification
                        Case [Enum].Justification.Right
                            r.Alignment = StringAlignment.Far
                        Case [Enum].Justification.Center
                            r.Alignment = StringAlignment.Center
                    End Select

                    Select Case mField.VerticalAlignment
                        Case [Enum].VerticalAlignment.Middle
                            r.LineAlignment = StringAlignment.Center
                        Case [Enum].VerticalAlignment.Bottom
                            r.LineAlignment = StringAlignment.Far
                    End Select

                    ' SetTabStops treats each entry as the distance from the previous stop, so
                    ' equal entries give evenly spaced stops. A distance of 50 runs the loop 23
                    ' times and makes 24 stops reaching 1200 px. The greater-than-zero guard also
                    ' avoids a Step of zero, which would never end the loop.
                    ReDim t(0)
                    t(0) = TabDistance
                    If TabDistance > 0 Then
                        For i As Integer = 0 To 1100 Step TabDistance
                            ReDim Preserve t(t.Count)
                            t(t.Count - 1) = TabDistance
                        Next
                    End If
                    r.SetTabStops(0, t)
                    e.Graphics.FillRectangle(New SolidBrush(mField.BackColor), New Rectangle(0, 0, mField.Width, mField.Height))
                    e.Graphics.DrawString(mField.Text, mField.Font, New SolidBrush(mField.ForeColor), New Rectangle(0, 0, mField.Width, mField.Height), r)
            End Select

            ' The outline is red for the current field, black for other selected fields and light
            ' gray otherwise.
            Dim p1 As Pen
            If mParent.CurrentField Is Me Then
                p1 = New Pen(Color.Red)
            ElseIf Me.Selected Then
                p1 = New Pen(Color.Black)
            Else
                p1 = New Pen(Color.LightGray)
            End If
            If mField.Border = 0 Then p1.DashPattern = DashValues
            ' Dynamic image fields have no picture at design time, so a red box with a question
            ' mark marks their centre.
            If mField.Type = [Enum].FieldType.DynamicImage Then
                Dim p As New Pen(Brushes.Red, 2)
                e.Graphics.DrawRectangle(p, CInt(mField.Width / 2 - 10), CInt(mField.Height / 2 - 10), 20, 20)
                Dim format As New StringFormat
                format.LineAlignment = StringAlignment.Center
                format.Alignment = StringAlignment.Center
                Dim f As New Font("Microsoft Sans Serif", 8.25)
                e.Graphics.DrawString("?", f, Brushes.Red, mField.Width / 2, mField.Height / 2, format)
            End If
            ' A horizontal line gets only short end marks instead of a full box, so the line
            ' itself stays visible.
            If Me.Type = [Enum].FieldType.HLine Then
                e.Graphics.DrawLine(p1, 0, 0, 0, mField.Height)
                e.Graphics.DrawLine(p1, mField.Width - 1, 0, mField.Width - 1, mField.Height)
            Else
                e.Graphics.DrawRectangle(p1, 0, 0, mField.Width - 1, mField.Height - 1)
                ' With a debugger attached, the stored X and Y are printed at the right of the
                ' field; Y is the section-relative value.
                If Debugger.IsAttached Then
                    Dim f As New StringFormat
                    f.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(mField.X & "," & mField.Y, mField.Font, New SolidBrush(mField.ForeColor), New Rectangle(0, 0, mField.Width, mField.Height), f)
                End If
            End If

        End Sub

		Private Sub mTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTextBox.LostFocus
			' Leaving the edit box, by clicking elsewhere or by any other focus change, commits
			' its text.
			EndEdit()
		End Sub

		Public Function Clone() As DesignField
			' AddField gives the new field its place on the surface. Location is not copied, so
			' the clone stays where AddField put it. Only the properties assigned below carry
			' over; the rest keep whatever AddField gives the new field.
			Dim f As DesignField = mParent.AddField("New Field")

			f.Text = Me.Text
			' Cloning the font keeps the two fields from sharing one Font object.
			f.Font = CType(Font.Clone(), Font)
			f.Border = Me.Border
            f.Justification = Me.Justification
            f.Size = Me.Size
			f.VerticalAlignment = Me.VerticalAlignment
			' The image is cloned too, so deleting either field disposes only its own image. It
			' goes before Type, as clearing it forces String.
			f.Image = If(Me.Image Is Nothing, Nothing, CType(Me.Image.Clone(), System.Drawing.Image))
			f.Type = Me.Type
            f.ImageLayout = Me.ImageLayout
            Return f
		End Function

		Public Sub EndEdit()
			' The Contains check ensures the text is written back only when an edit is actually
			' open, so repeated calls do nothing.
			If Me.Controls.Contains(mTextBox) Then
				Me.Controls.Remove(mTextBox)
				Me.Text = mTextBox.Text
			End If
		End Sub

        ''' <summary>
        ''' One handler serves all the arrange menu items and picks the action from the item's
        ''' caption in upper case, so the captions must match these strings. Every item except
        ''' Vertically and Horizontally uses CurrentField as its reference, so a current field must
        ''' be set.
        ''' </summary>
        Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftToolStripMenuItem.Click, RightToolStripMenuItem.Click, TopToolStripMenuItem.Click, BottomToolStripMenuItem.Click, HorizontallyToolStripMenuItem.Click, VerticallyToolStripMenuItem.Click, WidthToolStripMenuItem.Click, HeightToolStripMenuItem.Click, BothToolStripMenuItem.Click, MakeSameFontToolStripMenuItem.Click, UseAsDefaultSizeToolStripMenuItem.Click
            Dim l As List(Of DesignField) = mParent.SelectedFields

            Select Case sender.Text.ToUpper
                Case "VERTICALLY"
                    ' Sorts the selection top to bottom, then stacks each field below the one
                    ' before it with the chosen gap, leaving the first in place. Fields at Tops
                    ' 100 (height 20), 150 and 130 with a gap of 5 become 100, 125, and then 125
                    ' plus the second field's height plus 5.
                    SortOrder = [Enum].SortOrder.Vertically
                    l.Sort(Me)
                    ' InputBox returns a String. Cancel gives an empty string; that or any
                    ' non-numeric text leaves the fields where they are.
                    Dim Answer As String = InputBox("How many Pixels?", "Pixel Spacing", 5)
                    If Not IsNumeric(Answer) Then Exit Sub
                    Dim Spacing As Integer = Answer
                    Dim LastField As DesignField = Nothing
                    For Each d As DesignField In l
                        If LastField IsNot Nothing Then
                            d.Top = LastField.Top + LastField.Height + Spacing
                        End If
                        LastField = d
                        d.PlaceFieldInSection()
                    Next
                Case "HORIZONTALLY"
                    ' Same as Vertically, but left to right, using Left and Width.
                    SortOrder = [Enum].SortOrder.Horizontally
                    l.Sort(Me)
                    Dim Answer As String = InputBox("How many Pixels?", "Pixel Spacing", 5)
                    If Not IsNumeric(Answer) Then Exit Sub
                    Dim Spacing As Integer = Answer
                    Dim LastField As DesignField = Nothing
                    For Each d As DesignField In l
                        If LastField IsNot Nothing Then
                            d.Left = LastField.Left + LastField.Width + Spacing
                        End If
                        LastField = d
                        d.PlaceFieldInSection()
                    Next

                Case "USE AS DEFAULT SIZE"
                    DefaultSize = Me.Size
            End Select

            ' Runs for every menu command that reaches this point; for the spacing commands it
            ' only clamps and refiles the fields again.
            For Each d As DesignField In l
                Select Case sender.Text.ToUpper
                    Case "HEIGHT"
                        d.Height = mParent.CurrentField.Height
                    Case "WIDTH"
                        d.Width = mParent.CurrentField.Width
                    Case "BOTH"
                        d.Height = mParent.CurrentField.Height
                        d.Width = mParent.CurrentField.Width
                    Case "TOP"
                        d.Top = mParent.CurrentField.Top
                    Case "BOTTOM"
                        ' Aligns bottom edges: with the current field at Top 100 and height 20,
                        ' which ends at 120, a field 30 tall gets Top 90 and also ends at 120.
                        ' Right aligns right edges in the same way.
                        d.Top = mParent.CurrentField.Top - (d.Height - mParent.CurrentField.Height)
                    Case "LEFT"
                        d.Left = mParent.CurrentField.Left
                    Case "RIGHT"
                        d.Left = mParent.CurrentField.Left - (d.Width - mParent.CurrentField.Width)
                    Case "MAKE SAME FONT"
                        ' Each field gets its own copy of the current field's font.
                        d.Font = CType(mParent.CurrentField.Font.Clone, Font)
                        d.ForeColor = mParent.CurrentField.ForeColor
                End Select
                ' Each changed field is clamped to the page and refiled, since a size or Top
                ' change can move it into another section.
                d.CheckPositions()
                d.PlaceFieldInSection()
            Next
        End Sub

        Private Sub SendToBackToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SendToBackToolStripMenuItem.Click
            Me.SendToBack()
        End Sub

        Private Sub BringToFrontToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BringToFrontToolStripMenuItem.Click
            Me.BringToFront()
        End Sub

        ''' <summary>
        ''' Orders by Top or Left according to SortOrder, using the difference in pixels. Equal
        ''' values compare as 0, and List.Sort is not stable, so such fields may come out in either
        ''' order.
        ''' </summary>
        Public Function Compare(ByVal x As DesignField, ByVal y As DesignField) As Integer Implements IComparer(Of DesignField).Compare
            Dim r As Integer
            Select Case SortOrder
                Case [Enum].SortOrder.Vertically
                    r = x.Top - y.Top
                Case Else
                    r = x.Left - y.Left
            End Select
            Return r
        End Function
#Region "ICustomTypeDescriptor"
        ''' <summary>
        ''' The grid sees no class-level attributes, and the name, converter, editor and default
        ''' members below all return Nothing, so it relies only on the property list.
        ''' </summary>
        Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
            Return New AttributeCollection(CType(Nothing, Attribute()))
        End Function

        Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
            Return Nothing
        End Function

        Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
            Return Nothing
        End Function

        Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
            Return Nothing
        End Function

        Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
            Return Nothing
        End Function

        Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function

        Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
            Return Nothing
        End Function

        Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
            ' Returning an empty event collection leaves the grid's events view blank.
            Return New System.ComponentModel.EventDescriptorCollection(CType(Nothing, EventDescriptor()))
        End Function

        Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
            Return New System.ComponentModel.EventDescriptorCollection(CType(Nothing, EventDescriptor()))
        End Function

        Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
            ' Delegates to the filtered overload with no attribute filter.
            Return GetProperties(CType(Nothing, Attribute()))
        End Function

        ''' <summary>
        ''' This function determines what properties the user will see on the properties window.
        ''' </summary>
        Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
            Dim pdc As PropertyDescriptorCollection
            ' The whitelist is built once, using the attribute filter from the first call; later
            ' calls reuse it whatever attributes they pass.
            If mPropertyDescriptorCollection Is Nothing Then
                ' The third argument tells TypeDescriptor to ignore this class's own descriptor,
                ' which keeps the call from recursing back into this method.
                pdc = TypeDescriptor.GetProperties(Me, attributes, True)
                mPropertyDescriptorCollection = New PropertyDescriptorCollection(Nothing)
                For Each pd As PropertyDescriptor In pdc
                    Select Case pd.Name.ToUpper
                        ' Property names are compared in upper case; only these names appear in
                        ' the grid in normal use.
                        Case "FONT", "FORECOLOR", "BACKCOLOR", "LOCATION", "SIZE", "BORDER", "ROTATION", "IMAGE", "IMAGELAYOUT", "JUSTIFICATION", "OPACITY", "TYPE", "VERTICALALIGNMENT", "WORDWRAP", "HIDEIFEMPTY", "CANGROW", "TABDISTANCE", "CONVERSIONS"
                            mPropertyDescriptorCollection.Add(pd)
                    End Select
                Next
            End If
            ' A report in Debug mode shows every property instead of the whitelist.
            If mParent.Report.Debug Then
                GetProperties = TypeDescriptor.GetProperties(Me, attributes, True)
            Else
                GetProperties = mPropertyDescriptorCollection
            End If

        End Function


        Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
            ' The grid calls getters and setters on this control, which write through to the
            ' Field.
            Return Me
        End Function
#End Region

    End Class

End Namespace
