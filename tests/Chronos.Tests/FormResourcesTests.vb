Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Resources
Imports Xunit

''' <summary>Every form of the program opens through its own InitializeComponent, and every resource its
''' designer reads is there with the type the designer casts it to; the My.Resources sets hold each image they name.</summary>
<Collection("chronos_test")>
Public Class FormResourcesTests

    ''' <summary>
    ''' The assembly holding frmLogin, which is the program itself rather than the tests.
    ''' </summary>
    Private Shared ReadOnly Program As Assembly = GetType(Global.Chronos.frmLogin).Assembly

    <Fact>
    Public Sub EveryFormFindsItsResources()
        ' Some constructors already read the logged-in company's data.
        ChronosTestDb.Use()
        CurrentUser.FillCurrentUser(Query.Login.GetLoginInfo("admin", 1))
        Chronos.Settings.Settings.Load(Chronos.Settings.Settings.SettingsOptions.UserAndCompany)
        Dim missing As New List(Of String)
        ' Activator.CreateInstance below needs a parameterless constructor, so forms without one
        ' are skipped.
        For Each t In Program.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x) AndAlso Not x.IsAbstract AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            ' DeclaredOnly skips forms that only inherit InitializeComponent, since the manager
            ' below reads the resources of t alone.
            Dim init = t.GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If init Is Nothing Then Continue For
            Dim res As New System.ComponentModel.ComponentResourceManager(t)
            For Each r In ResourceReads(init)
                Dim value As Object = Nothing
                Try
                    ' A missing key gives Nothing, and a missing resources file throws. Either way
                    ' value stays Nothing, which IsInstanceOfType rejects, so absent values and
                    ' wrongly typed values are both listed.
                    value = res.GetObject(r.Key)
                Catch ex As MissingManifestResourceException
                End Try
                If Not r.Value.IsInstanceOfType(value) Then missing.Add($"{t.Name}: {r.Key} ({r.Value.Name})")
            Next
            ' Constructing the form runs the real InitializeComponent as well. Only a wrapped
            ' missing resource or a failed cast is recorded.
            Try
                Using f = DirectCast(Activator.CreateInstance(t), Form)
                End Using
            Catch ex As TargetInvocationException When TypeOf ex.InnerException Is MissingManifestResourceException OrElse TypeOf ex.InnerException Is InvalidCastException
                missing.Add($"{t.Name}: {ex.InnerException.Message}")
            Catch ex As TargetInvocationException
                ' A form whose constructor needs a logged-in company stops there; its resources were read above.
            End Try
        Next
        Assert.Empty(missing)
    End Sub

    <Fact>
    Public Sub MyResourcesHoldEveryImage()
        Dim missing As New List(Of String)
        For Each t In Program.GetTypes().Where(Function(x) x.Namespace = "Chronos.My.Resources")
            ' NonPublic reaches Friend properties. A Bitmap property that returns Nothing counts
            ' as missing.
            For Each p In t.GetProperties(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).Where(Function(x) x.PropertyType Is GetType(Bitmap))
                If p.GetValue(Nothing) Is Nothing Then missing.Add($"{t.Name}.{p.Name}")
            Next
        Next
        Assert.Empty(missing)
    End Sub

    ''' <summary>The keys InitializeComponent passes to resources.GetObject/GetString (ldstr, callvirt, castclass) with the type it expects.</summary>
    Private Shared Function ResourceReads(init As MethodInfo) As Dictionary(Of String, Type)
        Dim il = init.GetMethodBody().GetILAsByteArray(), m = init.Module, reads As New Dictionary(Of String, Type)
        ' ldstr and its token take bytes i to i+4, and callvirt and its token take i+5 to i+9, so
        ' the loop stops where i+9 is the last byte.
        For i = 0 To il.Length - 10
            If il(i) <> OpCodes.Ldstr.Value OrElse il(i + 5) <> OpCodes.Callvirt.Value Then Continue For
            ' A match inside another instruction's operand can give tokens that do not resolve.
            ' Resolve* then throws ArgumentException and that position is skipped.
            Try
                Dim called = m.ResolveMethod(BitConverter.ToInt32(il, i + 6))
                If Not GetType(ResourceManager).IsAssignableFrom(called.DeclaringType) OrElse (called.Name <> "GetObject" AndAlso called.Name <> "GetString") Then Continue For
                Dim expected As Type = GetType(String)
                ' Designer code CType(resources.GetObject(key), Icon) compiles to ldstr, callvirt,
                ' castclass Icon, so Icon is expected. Castclass uses bytes i+10 to i+14, hence
                ' i+15 <= Length. Without a castclass, any non-null value passes.
                If called.Name = "GetObject" Then expected = If(i + 15 <= il.Length AndAlso il(i + 10) = OpCodes.Castclass.Value, m.ResolveType(BitConverter.ToInt32(il, i + 11)), GetType(Object))
                reads(m.ResolveString(BitConverter.ToInt32(il, i + 1))) = expected
            Catch ex As ArgumentException
            End Try
        Next
        Return reads
    End Function
End Class
