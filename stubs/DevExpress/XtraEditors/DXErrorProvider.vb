' Stand-in for DevExpress.XtraEditors.DXErrorProvider (DevExpress WinForms): error icons and rule-based validation, on System.Windows.Forms.ErrorProvider.
Imports System.ComponentModel

Namespace DevExpress.XtraEditors.DXErrorProvider

    Public Enum ErrorType
        [Default]
        Information
        Warning
        Critical
        User1
        None
    End Enum

    Public Enum ValidationMode
        Manual
        Auto
        Custom
    End Enum

    Public Enum ConditionOperator
        None
        Equals
        NotEquals
        Between
        NotBetween
        Less
        Greater
        GreaterOrEqual
        LessOrEqual
        BeginsWith
        EndsWith
        Contains
        NotContains
        [Like]
        NotLike
        IsBlank
        IsNotBlank
        AnyOf
        NotAnyOf
    End Enum

    Public Enum CompareControlOperator
        None
        Equals
        NotEquals
        Less
        Greater
        GreaterOrEqual
        LessOrEqual
    End Enum

    Public Class DXErrorProvider
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _provider As New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}
        Private ReadOnly _errors As New Dictionary(Of Control, String)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ContainerControl As ContainerControl

        Public Sub SetError(control As Control, errorText As String)
            SetError(control, errorText, ErrorType.Default)
        End Sub

        Public Sub SetError(control As Control, errorText As String, errorType As ErrorType)
            If control Is Nothing Then Return
            If String.IsNullOrEmpty(errorText) Then _errors.Remove(control) Else _errors(control) = errorText
            ' The errorType argument is ignored here, so every error shows the single icon of the
            ' WinForms ErrorProvider; DevExpress DXErrorProvider draws a different icon for each
            ' ErrorType, such as Information, Warning or Critical.
            _provider.SetError(control, If(errorText, ""))
        End Sub

        Public Function GetError(control As Control) As String
            Dim text As String = Nothing
            _errors.TryGetValue(control, text)
            Return If(text, "")
        End Function

        Public ReadOnly Property HasErrors As Boolean
            Get
                Return _errors.Count > 0
            End Get
        End Property

        Public Sub ClearErrors()
            For Each c In _errors.Keys.ToList()
                _provider.SetError(c, "")
            Next
            _errors.Clear()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _provider.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public MustInherit Class ValidationRuleBase
        Public Property ErrorText As String = ""
        Public Property ErrorType As ErrorType

        Public MustOverride Function Validate(control As Control, value As Object) As Boolean

        Friend Shared Function IsBlank(value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull OrElse Convert.ToString(value).Trim() = ""
        End Function

        ''' Compares two values as numbers or dates where both are, else as texts; Nothing when one is blank.
        Friend Shared Function Compare(a As Object, b As Object) As Integer?
            If IsBlank(a) OrElse IsBlank(b) Then Return Nothing
            Dim da, db As Decimal
            If Decimal.TryParse(Convert.ToString(a), da) AndAlso Decimal.TryParse(Convert.ToString(b), db) Then Return da.CompareTo(db)
            If TypeOf a Is Date AndAlso TypeOf b Is Date Then Return CDate(a).CompareTo(CDate(b))
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture)
        End Function
    End Class

    Public Class ConditionValidationRule
        Inherits ValidationRuleBase

        Public Property ConditionOperator As ConditionOperator
        Public Property Value1 As Object
        Public Property Value2 As Object
        Public Property CaseSensitive As Boolean

        ''' A comparison with a blank value (Nothing) fails the rule.
        Public Overrides Function Validate(control As Control, value As Object) As Boolean
            Return Check(value).GetValueOrDefault()
        End Function

        Private Function Check(value As Object) As Boolean?
            Dim s = Convert.ToString(value)
            Dim v1 = Convert.ToString(Value1)
            Dim cmp = StringComparison.CurrentCultureIgnoreCase
            If CaseSensitive Then cmp = StringComparison.CurrentCulture
            Select Case ConditionOperator
                Case ConditionOperator.None : Return True
                Case ConditionOperator.IsBlank : Return IsBlank(value)
                Case ConditionOperator.IsNotBlank : Return Not IsBlank(value)
                Case ConditionOperator.Equals : Return Compare(value, Value1) = 0
                Case ConditionOperator.NotEquals : Return Compare(value, Value1) <> 0
                Case ConditionOperator.Less : Return Compare(value, Value1) < 0
                Case ConditionOperator.Greater : Return Compare(value, Value1) > 0
                Case ConditionOperator.GreaterOrEqual : Return Compare(value, Value1) >= 0
                Case ConditionOperator.LessOrEqual : Return Compare(value, Value1) <= 0
                Case ConditionOperator.Between : Return Compare(value, Value1) >= 0 AndAlso Compare(value, Value2) <= 0
                Case ConditionOperator.NotBetween : Return Compare(value, Value1) < 0 OrElse Compare(value, Value2) > 0
                Case ConditionOperator.BeginsWith : Return s.StartsWith(v1, cmp)
                Case ConditionOperator.EndsWith : Return s.EndsWith(v1, cmp)
                Case ConditionOperator.Contains : Return s.IndexOf(v1, cmp) >= 0
                Case ConditionOperator.NotContains : Return s.IndexOf(v1, cmp) < 0
                ' Like, NotLike, AnyOf and NotAnyOf land here, so in this stub they pass any
                ' value; DevExpress ConditionValidationRule evaluates these operators against
                ' Value1 and Value2.
                Case Else : Return True
            End Select
        End Function
    End Class

    Public Class CompareAgainstControlValidationRule
        Inherits ValidationRuleBase

        Public Property Control As Control
        Public Property CompareControlOperator As CompareControlOperator

        Public Overrides Function Validate(c As Control, value As Object) As Boolean
            Return Check(value).GetValueOrDefault()
        End Function

        Private Function Check(value As Object) As Boolean?
            If Control Is Nothing Then Return True
            Dim other = DXValidationProvider.ValueOf(Control)
            Select Case CompareControlOperator
                Case CompareControlOperator.Equals : Return Compare(value, other) = 0
                Case CompareControlOperator.NotEquals : Return Compare(value, other) <> 0
                Case CompareControlOperator.Less : Return Compare(value, other) < 0
                Case CompareControlOperator.Greater : Return Compare(value, other) > 0
                Case CompareControlOperator.GreaterOrEqual : Return Compare(value, other) >= 0
                Case CompareControlOperator.LessOrEqual : Return Compare(value, other) <= 0
                Case Else : Return True
            End Select
        End Function
    End Class

    ''' Checks the rules set on controls and shows an error icon at each control that breaks its rule.
    Public Class DXValidationProvider
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly errorProvider As New DXErrorProvider()
        Private ReadOnly _rules As New Dictionary(Of Control, ValidationRuleBase)
        Private ReadOnly _invalid As New List(Of Control)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ValidationMode As ValidationMode

        Friend Shared Function ValueOf(c As Control) As Object
            Dim edit = TryCast(c, BaseEdit)
            If edit IsNot Nothing Then Return edit.EditValue
            Return c.Text
        End Function

        Public Sub SetValidationRule(control As Control, rule As ValidationRuleBase)
            If control Is Nothing Then Return
            If rule Is Nothing Then
                _rules.Remove(control)
                RemoveHandler control.Validating, AddressOf ControlValidating
                Return
            End If
            _rules(control) = rule
            RemoveHandler control.Validating, AddressOf ControlValidating
            AddHandler control.Validating, AddressOf ControlValidating
        End Sub

        Public Function GetValidationRule(control As Control) As ValidationRuleBase
            Dim rule As ValidationRuleBase = Nothing
            _rules.TryGetValue(control, rule)
            Return rule
        End Function

        Private Sub ControlValidating(sender As Object, e As CancelEventArgs)
            If ValidationMode = ValidationMode.Auto Then Validate(DirectCast(sender, Control))
        End Sub

        Public Function Validate() As Boolean
            Dim ok = True
            For Each c In _rules.Keys.ToList()
                If Not Validate(c) Then ok = False
            Next
            Return ok
        End Function

        Public Function Validate(control As Control) As Boolean
            Dim rule = GetValidationRule(control)
            If rule Is Nothing Then Return True
            Dim ok = rule.Validate(control, ValueOf(control))
            _invalid.Remove(control)
            If ok Then
                errorProvider.SetError(control, Nothing)
            Else
                _invalid.Add(control)
                errorProvider.SetError(control, If(rule.ErrorText = "", " ", rule.ErrorText), rule.ErrorType)
            End If
            Return ok
        End Function

        Public Function GetInvalidControls() As IList(Of Control)
            Return _invalid.AsReadOnly()
        End Function

        Public Sub RemoveControlError(control As Control)
            _invalid.Remove(control)
            errorProvider.SetError(control, Nothing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then errorProvider.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
