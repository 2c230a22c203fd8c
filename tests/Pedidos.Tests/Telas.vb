Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Opens the program's screens as its start does, on the databases as the build made them, and
''' answers the message boxes they show (Mono's MessageBoxForm), keeping their texts.
''' </summary>
Friend Module Telas

    Friend ReadOnly Mensagens As New List(Of String)
    Friend Resposta As DialogResult = DialogResult.Yes
    Private WithEvents Relógio As New Timer With {.Interval = 100}
    ''' <summary>The font a control was given (Mono's Control.font), Nothing where it takes its parent's.</summary>
    Private ReadOnly FonteDada As FieldInfo = GetType(Control).GetField("font", BindingFlags.NonPublic Or BindingFlags.Instance)

    Friend Function AbrirTelaPedidos(Optional empresa As String = "1") As frmTelaPedidos
        Banco.Preparar()
        ' The screen's work file is named to the second: one left by an earlier test would be taken up.
        If IO.Directory.Exists(App_Path() & "tmp") Then IO.Directory.Delete(App_Path() & "tmp", True)
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        Mensagens.Clear()
        Resposta = DialogResult.Yes
        Relógio.Start()
        SoltarTelas()
        Dim tela = Global.Pedidos.My.MyProject.Forms.frmTelaPedidos
        tela.Show()
        Application.DoEvents()
        ' Load takes the test host's own first argument as an order number to open.
        Mensagens.Remove("Pedido não encontrado.")
        tela.txtPedNumTB1.Text = ""
        Return tela
    End Function

    ''' <summary>Lets go of the screens' default instances (My.Forms), as Soltar does.</summary>
    Friend Sub SoltarTelas()
        Dim formulários = Global.Pedidos.My.MyProject.Forms
        For Each campo In formulários.GetType().GetFields().Where(Function(c) GetType(Form).IsAssignableFrom(c.FieldType))
            Soltar(CType(campo.GetValue(formulários), Form))
            campo.SetValue(formulários, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Disposes a screen, then the fonts its controls and grid columns were given, here on the test
    ''' thread: left to Mono's finalizer, they are deleted while the next screen lays out text, which
    ''' libgdiplus does not bear (a native double free, issue 16). Control.DefaultFont is shared: it stays.
    ''' </summary>
    Friend Sub Soltar(tela As Form)
        If tela Is Nothing Then Exit Sub
        Dim fontes = FontesDadas(tela).Where(Function(f) f IsNot Nothing AndAlso f IsNot Control.DefaultFont).ToList()
        tela.Dispose()
        For Each fonte In fontes
            If fonte.FontFamily IsNot Control.DefaultFont.FontFamily Then fonte.FontFamily.Dispose()
            fonte.Dispose()
        Next
    End Sub

    Private Function FontesDadas(controle As Control) As IEnumerable(Of Font)
        Dim dadas = {CType(FonteDada.GetValue(controle), Font)}.AsEnumerable()
        Dim grade = TryCast(controle, DataGridView)
        If grade IsNot Nothing Then dadas = dadas.Concat(grade.Columns.Cast(Of DataGridViewColumn).SelectMany(Function(c) {c.DefaultCellStyle.Font, c.HeaderCell.Style.Font})).Append(grade.DefaultCellStyle.Font)
        Return dadas.Concat(controle.Controls.Cast(Of Control).SelectMany(AddressOf FontesDadas))
    End Function

    ''' <summary>Acts on the next form of type T once the code under test shows it (the dialogs are modal).</summary>
    Friend Sub QuandoAbrir(Of T As Form)(ação As Action(Of T), Optional qual As Func(Of T, Boolean) = Nothing)
        Dim relógio As New Timer With {.Interval = 100}
        AddHandler relógio.Tick, Sub()
                                     Dim aberto = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (qual Is Nothing OrElse qual(f)) AndAlso f.GetType().Name <> "MessageBoxForm")
                                     If aberto Is Nothing Then Exit Sub
                                     relógio.Dispose()
                                     ação(aberto)
                                 End Sub
        relógio.Start()
    End Sub

    ''' <summary>Raises a control's protected On… method, as a click or a key on it does (the screens' handlers are private).</summary>
    Friend Sub Disparar(alvo As Object, método As String, argumento As EventArgs)
        Dim tipo = alvo.GetType()
        Do Until tipo.GetMethod(método, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) IsNot Nothing
            tipo = tipo.BaseType
        Loop
        tipo.GetMethod(método, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Invoke(alvo, {argumento})
    End Sub

    Private Sub Relógio_Tick(sender As Object, e As EventArgs) Handles Relógio.Tick
        For Each caixa In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Mensagens.Add(CStr(caixa.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caixa)))
            caixa.DialogResult = Resposta
            caixa.Close()
        Next
    End Sub

End Module
