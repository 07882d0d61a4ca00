' Lets the user pick a cylinder axis direction from a combo box and pushes the chosen vector to
' the hosting settings form. The combo box holds Z+, Y+ and X+ at indices 0–2 and a "User Defined"
' entry. After a custom vector is entered, its text is inserted at index 3, which moves "User
' Defined" to index 4. ShowInputDialog finishes by setting the combo box's SelectedIndex. In
' WinForms that raises SelectedIndexChanged again when the index changes, and that handler copies
' the vector to the parent form. The handler needs private_FormSettings, which is set in Load.
Imports SolidWorks.IxraRix.Utilities.GeometryToolkit

Public Class UC_AppSettings3

#Region " Properties "
    ''' <summary>
    ''' The getter returns the Form_Settings field as a plain Form. The setter converts the incoming
    ''' Form to Form_Settings, so any other form type fails at run time.
    ''' </summary>
    Public Property ParentFormSettings As System.Windows.Forms.Form
        Get
            Return private_FormSettings
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            private_FormSettings = value
        End Set
    End Property
    Private private_FormSettings As Form_Settings

    ''' <summary>
    ''' vX, vY and vZ hold the axis vector that is currently active and is copied to the parent
    ''' form.
    ''' </summary>
    Public Property vX As Double
        Get
            Return private_vX
        End Get
        Set(ByVal value As Double)
            private_vX = value
        End Set
    End Property
    Private private_vX As Double

    Public Property vY As Double
        Get
            Return private_vY
        End Get
        Set(ByVal value As Double)
            private_vY = value
        End Set
    End Property
    Private private_vY As Double

    Public Property vZ As Double
        Get
            Return private_vZ
        End Get
        Set(ByVal value As Double)
            private_vZ = value
        End Set
    End Property
    Private private_vZ As Double

    ''' <summary>
    ''' These hold the last custom vector after normalization, and selecting index 3 reuses them
    ''' once the custom entry exists.
    ''' </summary>
    Public Property vX_userDefined As Double
        Get
            Return private_vX_userDefined
        End Get
        Set(ByVal value As Double)
            private_vX_userDefined = value
        End Set
    End Property
    Private private_vX_userDefined As Double

    Public Property vY_userDefined As Double
        Get
            Return private_vY_userDefined
        End Get
        Set(ByVal value As Double)
            private_vY_userDefined = value
        End Set
    End Property
    Private private_vY_userDefined As Double

    Public Property vZ_userDefined As Double
        Get
            Return private_vZ_userDefined
        End Get
        Set(ByVal value As Double)
            private_vZ_userDefined = value
        End Set
    End Property
    Private private_vZ_userDefined As Double

    ''' <summary>
    ''' This is the last committed index, which ShowInputDialog reselects when the dialog is
    ''' cancelled.
    ''' </summary>
    Public Property SelectedIndex As Integer
        Get
            Return private_SelectedIndex
        End Get
        Set(ByVal value As Integer)
            private_SelectedIndex = value
        End Set
    End Property
    Private private_SelectedIndex As Integer

#End Region

#Region " Event Handlers "
    Private Sub ComboBox_CylinderAxis_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_CylinderAxis.SelectedIndexChanged
        Select Case ComboBox_CylinderAxis.SelectedIndex

                'Return a unit vector
            Case 0 'Z+
                Me.private_vX = 0
                Me.private_vY = 0
                Me.private_vZ = 1

                'Remember the selected index
                private_SelectedIndex = ComboBox_CylinderAxis.SelectedIndex
            Case 1 'Y+
                Me.private_vX = 0
                Me.private_vY = 1
                Me.private_vZ = 0

                'Remember the selected index
                private_SelectedIndex = ComboBox_CylinderAxis.SelectedIndex
            Case 2 'X+
                Me.private_vX = 1
                Me.private_vY = 0
                Me.private_vZ = 0

                'Remember the selected index
                private_SelectedIndex = ComboBox_CylinderAxis.SelectedIndex
            Case 3 'User Defined
                ' A count of 4 or fewer means no custom entry has been inserted, so index 3 is
                ' still "User Defined" and opens the dialog.
                If Me.ComboBox_CylinderAxis.Items.Count <= 4 Then
                    ShowInputDialog()
                Else
                    Me.private_vX = vX_userDefined
                    Me.private_vY = vY_userDefined
                    Me.private_vZ = vZ_userDefined

                    'Remember the selected index
                    private_SelectedIndex = ComboBox_CylinderAxis.SelectedIndex
                End If

            ' Index 4 exists only after a custom entry was inserted at 3, and it is the shifted
            ' "User Defined" item.
            Case 4 'User Defined
                ShowInputDialog()
        End Select

        'Assign the selected view vector to the application vector
        private_FormSettings.vX = private_vX
        ' This runs on every selection, including after ShowInputDialog returns, so it runs again
        ' with the values the nested event already wrote.
        private_FormSettings.vY = private_vY
        private_FormSettings.vZ = private_vZ
    End Sub
#End Region

#Region " Methods "
    Public Sub ShowInputDialog()
        Dim frm As New Form_VectorDefinition
        Dim GeoToolkit As New GeometryToolkit

        'Assign currently used values to the input form
        frm.NumericUpDown_X.Value = private_vX
        frm.NumericUpDown_Y.Value = private_vY
        frm.NumericUpDown_Z.Value = private_vZ

        'Open the dialog
        If frm.ShowDialog = DialogResult.OK Then
            'Assign new values
            private_vX = Convert.ToDouble(frm.NumericUpDown_X.Value)
            private_vY = Convert.ToDouble(frm.NumericUpDown_Y.Value)
            private_vZ = Convert.ToDouble(frm.NumericUpDown_Z.Value)

            'Unitize the vector
            GeoToolkit.GetUnitVector(private_vX, private_vY, private_vZ)

            'Store the values for future use
            vX_userDefined = private_vX
            vY_userDefined = private_vY
            vZ_userDefined = private_vZ

            ' The exact comparison with 1 detects a vector that lies along a standard axis. For
            ' example, (0,3,0) normalizes to (0,1,0) and selects Y+, while (1,1,0) becomes about
            ' (0.707,0.707,0) and falls to the custom branch.
            If (private_vX = 1) Then
                'Remove the "User Defined" item from the Combobox
                If (Me.ComboBox_CylinderAxis.Items.Count > 4) Then
                    ' The stale custom entry at 3 is dropped so that "User Defined" returns to
                    ' index 3 and the count returns to 4.
                    Me.ComboBox_CylinderAxis.Items.RemoveAt(3)
                End If

                'Select the X+ axis
                ComboBox_CylinderAxis.SelectedIndex = 2
            ElseIf (private_vY = 1) Then
                'Remove the "User Defined" item from the Combobox
                If (Me.ComboBox_CylinderAxis.Items.Count > 4) Then
                    Me.ComboBox_CylinderAxis.Items.RemoveAt(3)
                End If

                'Select the Y+ axis
                ComboBox_CylinderAxis.SelectedIndex = 1
            ElseIf (private_vZ = 1) Then
                'Remove the "User Defined" item from the Combobox
                If (Me.ComboBox_CylinderAxis.Items.Count > 4) Then
                    Me.ComboBox_CylinderAxis.Items.RemoveAt(3)
                End If

                'Select the Z+ axis
                ComboBox_CylinderAxis.SelectedIndex = 0
            Else
                If (Me.ComboBox_CylinderAxis.Items.Count > 4) Then
                    Me.ComboBox_CylinderAxis.Items.RemoveAt(3)
                End If
                ' The old custom text is replaced rather than added, so at most one custom entry
                ' sits at index 3.
                Me.ComboBox_CylinderAxis.Items.Insert(3, private_FormSettings.GetVectorString(private_vX, private_vY, private_vZ))

                ' With 5 items, the event's case 3 takes the else path and loads the
                ' vX_userDefined values just stored.
                ComboBox_CylinderAxis.SelectedIndex = 3
            End If
        Else
            ' On cancel, the previous selection is reselected, and the vector is left as it was
            ' before the dialog.
            ComboBox_CylinderAxis.SelectedIndex = SelectedIndex
        End If
        ' Disposal is done explicitly because a form shown with ShowDialog is not disposed when it
        ' closes.
        frm.Dispose()
    End Sub
#End Region

    Private Sub UC_AppSettings3_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' This wires the parent form that the selection handler writes to, and the host must be a
        ' Form_Settings.
        private_FormSettings = Me.ParentForm
    End Sub
End Class
