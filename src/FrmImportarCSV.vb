Imports System.IO

''' <summary>
''' Items from a CSV file (as Excel saves it: one item a line, code;quantity[;price], fields
''' separated by ";") go into the order on screen through the main screen's own item entry: each
''' line fills its entry fields and AdicionaProdWped01_TB1 adds it as the next line of Pedido1.
''' Lines whose quantity is not a number (a header, a blank line) are skipped.
''' </summary>
Public Class FrmImportarCSV

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        OpenFileDialog1.Filter = "Arquivos CSV (*.csv)|*.csv|Todos os arquivos (*.*)|*.*"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            TxtArquivo.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Importados As Integer = 0
        If Not File.Exists(TxtArquivo.Text) Then
            MsgBox("Arquivo Não Encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        For Each Linha As String In File.ReadAllLines(TxtArquivo.Text)
            Dim Campos() As String = Linha.Split(";"c)
            If Campos.Length >= 2 AndAlso IsNumeric(Campos(1)) Then
                Dim Produto As Model.Produtos = frmTelaPedidos.OProdutos.ConsultarProdutoPorCódigo(Campos(0).Trim)
                If Produto Is Nothing Then
                    MsgBox("Produto Não Localizado: " & Campos(0).Trim, MsgBoxStyle.Critical)
                Else
                    frmTelaPedidos.txtCodProdTB1.Text = Produto.estoque_codigo
                    frmTelaPedidos.txtDescriProdTB1.Text = Produto.estoque_descrição
                    frmTelaPedidos.txtQteProdTB1.Text = Campos(1).Trim
                    ' The price of the table chosen on screen, unless the line brings its own.
                    frmTelaPedidos.TipoDeVenda_TB1()
                    If Campos.Length > 2 AndAlso IsNumeric(Campos(2)) Then
                        frmTelaPedidos.cboxValorTB1.Text = Campos(2).Trim
                    End If
                    frmTelaPedidos.AdicionaProdWped01_TB1()
                    Importados += 1
                End If
            End If
        Next
        frmTelaPedidos.AtualizaTela_TB1()
        MsgBox(Importados & " itens importados.", MsgBoxStyle.Information)
        Me.Close()
    End Sub
End Class
