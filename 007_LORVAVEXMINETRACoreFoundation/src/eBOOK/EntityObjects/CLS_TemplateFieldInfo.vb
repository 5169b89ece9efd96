' Holds one template field's settings as properties exposed through iField, and decides whether
' two such fields are the same by name alone. Most members are auto-properties with fixed
' defaults. FieldType normalizes its text to trimmed upper case on both write and read. Length and
' Width store their values in 16-bit backing fields behind Integer properties. Equality looks only
' at FieldName, ignoring case, so no other setting affects it.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces

Namespace eBook.EntityObjects

    ''' <summary>
    ''' Because Equals ignores TemplateId, fields with the same name in different templates compare
    ''' equal.
    ''' </summary>
    Public Class CLS_TemplateFieldInfo
        Implements System.IEquatable(Of CLS_TemplateFieldInfo)
        Implements iField

        Public Shadows Property Id As Integer Implements iField.Id
        Public Property Description As String = String.Empty Implements iField.Description
        Public Property SectionType As Char Implements iField.SectionType
        Public Property IsMandatory As Boolean Implements iField.IsMandatory
        Public Property HelpId As Integer Implements iField.HelpId
        ''' <summary>
        ''' HelpName, BindingBookName and LinkToBookName have no initializer, so they start as
        ''' Nothing, unlike the strings set to String.Empty.
        ''' </summary>
        Public Property HelpName As String Implements iField.HelpName
        Public Property ParentField As String = String.Empty Implements iField.ParentField
        Public Property FilterField As String = String.Empty Implements iField.FilterField
        Public Property BindingTable As Integer Implements iField.BindingTable
        Public Property BindingBookName As String Implements iField.BindingBookName
        Public Property BindingField As String = String.Empty Implements iField.BindingField
        Public Property IsKeyField As Boolean Implements iField.IsKeyField
        Public Property TemplateId As Integer Implements iField.TemplateId
        ''' <summary>
        ''' A value such as " text " is stored as "TEXT", so comparisons elsewhere can rely on
        ''' upper-case, untrimmed-free text; assigning Nothing throws, because Trim is called on the
        ''' incoming value.
        ''' </summary>
        Public Shadows Property FieldType As String Implements iField.FieldType
            Get
                Return Me.m_FieldType.Trim.ToUpper
            End Get
            Set(ByVal value As String)
                Me.m_FieldType = value.Trim.ToUpper
            End Set
        End Property
        ''' <summary>
        ''' Starting as String.Empty keeps the getter's Trim from running on Nothing before the
        ''' first assignment.
        ''' </summary>
        Private m_FieldType As String = String.Empty
        Public Shadows Property Hide As Boolean Implements iField.Hide
        Public Property ActualizaChecka As Boolean Implements iField.ActualizaChecka
        Public Property IsPassword As Boolean Implements iField.IsPassword
        Public Property PasswordTable As Integer Implements iField.PasswordTable
        ''' <summary>
        ''' Values outside the Int16 range, for example 40000, make the setter throw
        ''' OverflowException instead of being stored.
        ''' </summary>
        Public Shadows Property Length As Integer Implements iField.Length
            Get
                Return CInt(m_Length)
            End Get
            Set(ByVal value As Integer)
                m_Length = CType(value, Int16)
            End Set
        End Property
        ''' <summary>
        ''' A field whose length is never assigned reports 50.
        ''' </summary>
        Private m_Length As Int16 = 50
        Public Property Validation As String = String.Empty Implements iField.Validation
        Public Shadows Property TabIndex As Integer Implements iField.TabIndex
        Public Shadows Property BaseField As Integer Implements iField.BaseField
        Public Shadows Property WebService As String = String.Empty Implements iField.WebService
        Public Shadows Property Unique As Boolean Implements iField.Unique
        Public Property Multiple As Boolean Implements iField.Multiple
        Public Property Formula As String = String.Empty Implements iField.Formula
        Public Shadows Property Letter As String = String.Empty Implements iField.Letter
        Public Shadows Property CalculationOrder As Integer Implements iField.CalculationOrder
        Public Shadows Property [ReadOnly] As Boolean Implements iField.[ReadOnly]
        Public Shadows Property Definitive As Boolean Implements iField.Definitive
        Public Shadows Property FieldName As String = String.Empty Implements iField.FieldName
        Public Shadows Property Documentation As String = String.Empty Implements iField.Documentation
        Public Property SpecialValidation As String = String.Empty Implements iField.SpecialValidation
        Public Property SpecialFunction As String = String.Empty Implements iField.SpecialFunction
        Public Property AutomaticSpecialFunction As Boolean Implements iField.AutomaticSpecialFunction
        Public Property LinkToBook As Integer Implements iField.LinkToBook
        Public Property UseColor As Boolean Implements iField.UseColor
        Public Property LinkToBookName As String Implements iField.LinkToBookName
        Public Shadows Property View As Integer Implements iField.View
        Public Shadows Property DefaultValue As String = String.Empty Implements iField.DefaultValue
        Public Shadows Property HourType As Boolean Implements iField.HourType
        Public Shadows Property PageIndex As Integer Implements iField.PageIndex
        Public Shadows Property Coord_X As Integer Implements iField.Coord_X
        Public Shadows Property Coord_Y As Integer Implements iField.Coord_Y
        ''' <summary>
        ''' Like Length, the setter narrows to Int16, so assigning 40000 throws OverflowException;
        ''' the getter widens the stored value back to Integer.
        ''' </summary>
        Public Shadows Property Width As Integer Implements iField.Width
            Get
                Return CInt(m_Width)
            End Get
            Set(ByVal value As Integer)
                m_Width = CType(value, Int16)
            End Set
        End Property
        ''' <summary>
        ''' A field whose width is never assigned reports 112.
        ''' </summary>
        Private m_Width As Int16 = 112
        Public Property IsTotalizable As Boolean Implements iField.IsTotalizable
        Public Property MultiLine As Boolean Implements iField.MultiLine
        Public Property IsEmail As Boolean Implements iField.IsEmail
        ''' <summary>
        ''' Until assigned, this holds the enumeration's zero value.
        ''' </summary>
        Public Property EnvironmentVariable As CLS_EnvironmentVariables.eVariable Implements iField.EnvironmentVariable
        Public Property DisplayFormat As String = String.Empty Implements iField.DisplayFormat
        Public Property FunctionInParameters As String = String.Empty Implements iField.FunctionInParameters
        Public Property FunctionOutParameters As String = String.Empty Implements iField.FunctionOutParameters

#Region "IEquatable"

        ''' <summary>
        ''' The result depends only on FieldName; every other property is ignored.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As CLS_TemplateFieldInfo) As Boolean Implements System.IEquatable(Of CLS_TemplateFieldInfo).Equals

            ' Test whether the references are to the same object.
            If other IsNot Nothing AndAlso Object.ReferenceEquals(FieldName, other.FieldName) = True Then
                ' This shortcut also covers two FieldName values that are both Nothing, since
                ' ReferenceEquals treats two Nothing values as the same.
                Return True
            End If

            ' Test whether any reference is null.
            If Me Is Nothing OrElse other Is Nothing Then
                ' Inside an instance method Me is set, so this branch returns False when other is
                ' Nothing.
                Return False
            End If

            ' Case is ignored, so "Total" and "TOTAL" are equal; Nothing against String.Empty
            ' gives a nonzero result, so those two are not equal.
            Return (String.Compare(Me.FieldName, other.FieldName, True) = 0)
        End Function

#End Region

    End Class

End Namespace
