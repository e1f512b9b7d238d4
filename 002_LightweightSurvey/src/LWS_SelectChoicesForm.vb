''' <summary>
''' Shows a picker whose flow panel holds an optional text or number entry, an optional skip button
''' and one button per non-empty option, and hands the user's choice back through read-only
''' properties. Each click handler stores the chosen string or number in the shared fields, sets the
''' status and closes the form. Callers therefore read ResultStatus first, then ResultStr or
''' ResultDbl, once the form has closed.
''' </summary>
Public Class LWS_SelectChoicesForm
    Private _SelectedDouble As Double
    Private _SelectedString As String
    Private _ResultStatus As GOF_Result
    Public Enum GOF_Result
        ItemSelected
        ItemCreated
        Failure
        Skipped
    End Enum
    Public Enum OptionListType
        Numbers
        ListOfString
    End Enum


    ''' <summary>
    ''' Positions the form centred horizontally in the screen's working area, 50 pixels from the
    ''' top; for example, a 1920-wide area and a 400-wide form give x = 760.
    ''' </summary>
    Sub New(FormIcon As System.Drawing.Icon, FormText As String)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.Location = New System.Drawing.Point(CInt((My.Computer.Screen.WorkingArea.Width - Size.Width) / 2), 50)
        Icon = FormIcon
        Text = FormText
        ' Failure is the default, so a form closed from its title bar, with no click handler run,
        ' reports Failure.
        _ResultStatus = GOF_Result.Failure


    End Sub
    ReadOnly Property ResultDbl As Double
        Get
            Return _SelectedDouble
        End Get
    End Property
    ReadOnly Property ResultStr As String
        Get
            Return _SelectedString
        End Get
    End Property
    ReadOnly Property ResultStatus As GOF_Result
        Get
            Return _ResultStatus
        End Get
    End Property

    ''' <summary>
    ''' Chains to the basic constructor, then fills MainFlowLayoutPanel in a fixed order: entry box,
    ''' skip button, option buttons. AddTextBox gives a text box for ListOfString and a number box
    ''' for Numbers; ControlWidth sizes only the skip and option buttons.
    ''' </summary>
    Sub New(OptType As OptionListType, Optional FormIcon As System.Drawing.Icon = Nothing,
                optional FormText As String = "", optional OptionList As List(Of String) = Nothing, optional AddTextBox As Boolean = False,
                optional HighlightedOptIndex As Integer = -1, optional AddSkipButton As Boolean = False, optional ControlWidth As Integer = 120, Optional NumericUpDownDefaultValue As Double = 0)
        'Optional used to allow to call with single argument
        MyClass.New(FormIcon, FormText)

        Dim MyTextBoxWithButton As New TextBoxWithButton("Add")
        Dim MyNumericUpDownWithButton As New NumericUpDownWithButton("Select", NumericUpDownDefaultValue)

        If AddTextBox And OptType = OptionListType.ListOfString Then
            MainFlowLayoutPanel.Controls.Add(MyTextBoxWithButton)
            AddHandler MyTextBoxWithButton.ButtonClick, AddressOf TextBoxWithButton_Click
        ElseIf AddTextBox And OptType = OptionListType.Numbers Then
            MainFlowLayoutPanel.Controls.Add(MyNumericUpDownWithButton)
            AddHandler MyNumericUpDownWithButton.ButtonClick, AddressOf NumericUpDownWithButton_Click
        End If

        ' The skip button is built in every case, but it is added and wired only when
        ' AddSkipButton is true.
        Dim MySkipButton As New Button With {
            .Text = "SKIP",
            .FlatStyle = FlatStyle.Flat,
            .Size = New System.Drawing.Size(ControlWidth, 50),
            .BackColor = Drawing.Color.PaleVioletRed
        }
        If AddSkipButton Then
            MainFlowLayoutPanel.Controls.Add(MySkipButton)
            AddHandler MySkipButton.Click, AddressOf SkipButton_Click
        End If

        If OptionList IsNot Nothing Then
            For I As Integer = 0 To OptionList.Count - 1
                Dim Optname As String = OptionList(I)
                If Optname <> "" Then
                    ' The Tag carries the option text that AnyButton_Click reads back as the
                    ' result.
                    Dim Mybutton As New Button With {
                            .Text = Optname,
                            .FlatStyle = FlatStyle.Flat,
                            .Size = New System.Drawing.Size(ControlWidth, 50),
                            .Tag = Optname
                        }

                    If HighlightedOptIndex = I Then
                        Mybutton.BackColor = SystemColors.ControlDark
                    End If


                    MainFlowLayoutPanel.Controls.Add(Mybutton)
                    AddHandler Mybutton.Click, AddressOf AnyButton_Click

                End If
            Next
        End If
    End Sub

    Private Sub SkipButton_Click(sender As Object, e As EventArgs)
        _SelectedString = ""
        ' Only the string result is cleared; ResultDbl keeps whatever it already held.
        _ResultStatus = GOF_Result.Skipped
        Me.Close()
    End Sub

    Private Sub NumericUpDownWithButton_Click(sender As Object, e As EventArgs)
        Try
            ' The click is raised by the inner button, so its Parent is the composite control. If
            ' either cast gives Nothing, reading Value throws and the catch shows a message and
            ' reports Failure.
            Dim MySender As NumericUpDownWithButton = TryCast(TryCast(sender, Control).Parent, NumericUpDownWithButton)
            _SelectedDouble = MySender.Value
            _ResultStatus = GOF_Result.ItemCreated

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            _ResultStatus = GOF_Result.Failure
        End Try
        Me.Close()
    End Sub
    Private Sub TextBoxWithButton_Click(sender As Object, e As EventArgs)
        Try
            Dim MySender As TextBoxWithButton = TryCast(TryCast(sender, Control).Parent, TextBoxWithButton)
            _SelectedString = MySender.Value
            _ResultStatus = GOF_Result.ItemCreated

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            _ResultStatus = GOF_Result.Failure
        End Try
        Me.Close()
    End Sub
    Private Sub AnyButton_Click(sender As Object, e As EventArgs)
        'Verifier que l'square a un tag
        Dim MySender As Control = TryCast(sender, Control)
        If MySender.Tag Is Nothing Then
            _SelectedString = ""
        Else
            _SelectedString = MySender.Tag.ToString
        End If
        Try
            ' Parses with the current culture. Text that does not parse, such as "Option 3" or an
            ' empty tag, leaves ResultDbl unchanged (0 on a fresh form), and the status is still
            ' ItemSelected.
            _SelectedDouble = CDbl(_SelectedString)
        Catch ex As Exception

        End Try

        _ResultStatus = GOF_Result.ItemSelected
        Me.Close()
    End Sub
End Class
