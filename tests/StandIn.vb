' Gives the tests direct access to the database and to the screens' internals. StandIn finds the
' folder that holds stubs, loads a copy of its settings into the program and runs parameterized
' statements, binding values as @p0, @p1 and so on. Priv reads, writes and invokes members by name
' through reflection, including non-public ones. Keys_ builds on Priv: it sets a control and
' raises its validation as a user leaving it would, then waits on a form's first and Progress
' members.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection

''' <summary>
''' The SQL Server stand-in that .ci/run starts (stubs/sqlserver/start.sh): statements for a test's
''' own rows, and the settings that point the program at it.
''' </summary>
Public NotInheritable Class StandIn
    ''' <summary>
    ''' Both strings name the same server. Funds serves Exec, Scalar and the tests' own queries,
    ''' while another catalog is reached by passing its string, such as Field, to ScalarOn.
    ''' </summary>
    Public Const Funds As String = "Data Source=127.0.0.1,14330;Initial Catalog=資金DB;User ID=csbill;Password=csbill"
    Public Const Field As String = "Data Source=127.0.0.1,14330;Initial Catalog=圃場DB;User ID=csbill;Password=csbill"

    ''' <summary>
    ''' Walks up from the base directory one level at a time until the folder holds
    ''' stubs/CsBill.exe.xml. TrimEnd drops a trailing separator so that GetDirectoryName yields the
    ''' parent rather than the same folder.
    ''' </summary>
    Public Shared ReadOnly Property Top As String
        Get
            Dim dir = AppDomain.CurrentDomain.BaseDirectory
            While Not File.Exists(Path.Combine(dir, "stubs", "CsBill.exe.xml"))
                dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
            End While
            Return dir
        End Get
    End Property

    ''' <summary>Starts the program's settings from stubs/CsBill.exe.xml, its PMSFolder made absolute.</summary>
    Public Shared Function UseSettings() As String
        Dim dir = Settings.NewFolder()
        ' The relative PMSFolder is made absolute only if the stub contains exactly the text
        ' >stubs/PMSFolder<. The program then loads this copy, and the stub file is left
        ' unchanged.
        File.WriteAllText(Path.Combine(dir, "CsBill.exe.xml"), File.ReadAllText(Path.Combine(Top, "stubs", "CsBill.exe.xml")).Replace(">stubs/PMSFolder<", ">" & Path.Combine(Top, "stubs", "PMSFolder") & "<"))
        My.MyApplication.LoadSettings(dir)
        Return dir
    End Function

    Public Shared Sub Exec(sql As String, ParamArray values As Object())
        Using cn As New SqlConnection(Funds), cmd As New SqlCommand(sql, cn)
            For k = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & k, values(k))
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Scalar(sql As String, ParamArray values As Object()) As Object
        Return ScalarOn(Funds, sql, values)
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, Nothing when no row comes back, and
    ''' DBNull.Value for a NULL.
    ''' </summary>
    Public Shared Function ScalarOn(catalog As String, sql As String, ParamArray values As Object()) As Object
        Using cn As New SqlConnection(catalog), cmd As New SqlCommand(sql, cn)
            For k = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & k, values(k))
            Next
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Class

''' <summary>Reaches the private members the screens keep for themselves.</summary>
Public NotInheritable Class Priv
    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Shared Function [Call](target As Object, name As String, ParamArray args As Object()) As Object
        ' Lookup uses the runtime type of target and the method name alone, so the name must
        ' identify a single method.
        Return target.GetType().GetMethod(name, Any).Invoke(target, args)
    End Function

    Public Shared Sub [Set](target As Object, name As String, value As Object, ParamArray index As Object())
        Dim p = target.GetType().GetProperty(name, Any)
        ' An enum-typed property gets its value through Enum.ToObject, so an integer or a value
        ' from Enum_ can be passed; Nothing is set as it is.
        p.SetValue(target, If(value IsNot Nothing AndAlso p.PropertyType.IsEnum, [Enum].ToObject(p.PropertyType, value), value), index)
    End Sub

    Public Shared Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    Public Shared Function [Get](target As Object, name As String) As Object
        ' A field with the name wins; a property is read only when no such field exists.
        Dim f = target.GetType().GetField(name, Any)
        If f IsNot Nothing Then Return f.GetValue(target)
        Return target.GetType().GetProperty(name, Any).GetValue(target)
    End Function

    ''' <summary>A value of a private nested enum, by name.</summary>
    Public Shared Function Enum_(owner As Type, enumName As String, member As String) As Object
        ' Enum.Parse matches case-sensitively here, so member must be the declared name.
        Return [Enum].Parse(owner.GetNestedType(enumName, Any), member)
    End Function
End Class

''' <summary>What a person does on a screen: types into a box and leaves it.</summary>
Public NotInheritable Class Keys_
    ''' <summary>
    ''' Focus comes first, then Text, and OnValidating runs the control's validation as leaving the
    ''' box would.
    ''' </summary>
    Public Shared Sub Type(c As Control, text As String)
        c.Focus()
        c.Text = text
        Priv.Call(c, "OnValidating", New ComponentModel.CancelEventArgs())
    End Sub

    Public Shared Sub Pick(c As ComboBox, value As Object)
        c.Focus()
        c.SelectedValue = value
        Priv.Call(c, "OnValidating", New ComponentModel.CancelEventArgs())
    End Sub

    ''' <summary>Waits until a screen has shown and finished its first loading.</summary>
    Public Shared Sub Ready(f As Form)
        ' first and Progress are private members read by name. The failure text carries the form
        ' name and any collected messages.
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "first")) AndAlso Not CBool(Priv.Get(f, "Progress"))), f.Name & " ready: " & String.Join(" | ", Ui.Messages))
    End Sub

    ''' <summary>Presses a function key's button and waits for the screen's background work.</summary>
    Public Shared Sub Press(f As frmBase, b As Button, Optional ms As Integer = 15000)
        b.PerformClick()
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")), ms), b.Text & ": " & String.Join(" | ", Ui.Messages))
        ' After the click the code waits for Progress, gives the form 100 ms, then waits again, so
        ' that work starting only after the click is awaited too. ms bounds each wait, and the
        ' calculation passes 30000.
        Ui.Pump(100)
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")), ms), b.Text & ": " & String.Join(" | ", Ui.Messages))
    End Sub
End Class
