/*
 * Builds the lines of a SAT/MFE fiscal receipt (extrato) from a parsed CFe or CFeCanc response and
 * sends them to a configured printer, or saves them as a PDF. Each public entry point clears the
 * two shared line lists and fills `document` top to bottom: header, extract number, items, totals,
 * payments, notes, tax note, equipment number, emission date, access key, barcode, QR code and
 * closing text. Then it hands both lists to `Impressora`. The line width comes from
 * `QtdCaractereLinhaSeparadora`, which the constructor must set from the printer before anything
 * is built. Helpers add separator, blank, split or two-column lines to the same `document` list.
 */
using SAT.Api.Controller;
using SAT.Api.Models;
using SAT.Api.Models.XSD;
using SAT.Api.TabelasUteis;
using Mireria.PrintManager;
using Mireria.PrintManager.Documentos;
using Mireria.PrintManager.Enums;
using Mireria.PrintManager.Util;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;

namespace SAT.Impressao
{
  /// <summary>
  /// Holds one in-progress receipt at a time: the line lists and formatting objects are instance
  /// state reused by every print or save call, so one build must finish before the next begins on
  /// the same instance.
  /// </summary>
  public class ImpressaoSAT
  {
    private CFe pedido { get; set; }
    private Impressora printer { get; set; }

    /// <summary>
    /// Passed to the printer next to `document` on every print and save; the builders clear it at
    /// the start of each call but add no lines to it themselves.
    /// </summary>
    private List<LinhaCabecalho> documentCabecalho { get; set; }
    /// <summary>
    /// The receipt body, in print order; every helper and builder appends to the end, so the order
    /// of calls is the order on paper.
    /// </summary>
    private List<LinhaImpressao> document { get; set; }

    /// <summary>
    /// Four prepared styles: regular and bold share one 7-point Courier New font and differ only in
    /// `Estilo`, items use 5 points, and the grand total uses 16-point bold.
    /// </summary>
    private FormatacaoLinhaImpressao formatacaoRegular { get; set; }
    private FormatacaoLinhaImpressao formatacaoNegrito { get; set; }
    private FormatacaoLinhaImpressao formatacaoItens { get; set; }
    private FormatacaoLinhaImpressao formatacaoGrandeNegrito { get; set; }

    /// <summary>
    /// Width in characters used for separators, line splitting, column padding and header choice; 0
    /// means "take it from the printer", and `SalvarImpressaoVenda` overwrites it for that and
    /// later calls.
    /// </summary>
    public int QtdCaractereLinhaSeparadora { get; set; }

    /// <summary>
    /// Parses and prints amounts with a comma as decimal separator and a dot for grouping,
    /// independent of the machine culture, so "12,50" always means twelve and a half.
    /// </summary>
    private static readonly NumberFormatInfo formatoDecimalVirgula = new NumberFormatInfo() { NumberDecimalSeparator = ",", NumberGroupSeparator = "." };

    /// <summary>
    /// Configuração da impressora que irá imprimir.
    /// </summary>
    Impressora _ConfigImpressao { get; set; }

    /// <summary>
    /// The order matters: the lists and fonts exist before anything is added, and
    /// `_ConfigImpressao` must be stored before `DefinirImpressora` reads it to set `printer` and
    /// the line width.
    /// </summary>
    public ImpressaoSAT(Impressora ConfigImpressao)
    {
      documentCabecalho = new List<LinhaCabecalho>();
      document = new List<LinhaImpressao>();
      DefinirFontes();
      _ConfigImpressao = ConfigImpressao;
      DefinirImpressora();
    }

    /// <summary>
    /// A monospaced font is used so that the padding done by `Definir2ColunasEsquerdaDireita` lines
    /// columns up by character count.
    /// </summary>
    private void DefinirFontes()
    {
      var fonteRegular = new Font(new Font("Courier New", 7, FontStyle.Regular), FontStyle.Regular);
      formatacaoRegular = new FormatacaoLinhaImpressao();
      formatacaoRegular.Fonte = fonteRegular;
      formatacaoRegular.Estilo = FontStyle.Regular;

      formatacaoNegrito = new FormatacaoLinhaImpressao();
      formatacaoNegrito.Fonte = fonteRegular;
      formatacaoNegrito.Estilo = FontStyle.Bold;

      var fonteItemPedido = new Font(new Font("Courier New", 5, FontStyle.Regular), FontStyle.Regular);
      formatacaoItens = new FormatacaoLinhaImpressao();
      formatacaoItens.Fonte = fonteItemPedido;
      formatacaoItens.Estilo = FontStyle.Regular;

      var fonteGrandenegrito = new Font(new Font("Courier New", 16, FontStyle.Bold), FontStyle.Bold);
      formatacaoGrandeNegrito = new FormatacaoLinhaImpressao();
      formatacaoGrandeNegrito.Fonte = fonteGrandenegrito;
      formatacaoGrandeNegrito.Estilo = FontStyle.Bold;
    }

    /// <summary>
    /// Copies the configuration into `printer` and, because the width property still holds its
    /// default 0 when the constructor calls this, always takes the printer's printable character
    /// count as the initial width.
    /// </summary>
    private void DefinirImpressora()
    {
      printer = _ConfigImpressao;

      if (QtdCaractereLinhaSeparadora == 0)
      {
        QtdCaractereLinhaSeparadora = printer.QuantidadeCaracteresImprimiveis;
      }
    }

    /// <summary>
    /// Builds the full sale receipt and prints it; when `sATReqPagto` is given, the payment section
    /// lists only some entries from the CFe and the rest from this array (see the payment branch
    /// below).
    /// </summary>
    public void ImprimirVenda(SATResposta Resposta, string InformacoesOpcionais = null, Image Logo = null, SATReqVenda_Pagamentos[] sATReqPagto = null)
    {
      PrepararImpressao(Resposta, InformacoesOpcionais, Logo, sATReqPagto);
      printer.Imprimir(document, documentCabecalho);

    }

    /// <summary>
    /// Unlike `ImprimirVenda`, this sets the width explicitly (36 by default) rather than keeping
    /// the printer's value, and returns whatever path or text `SalvarArquivoPDF` gives back.
    /// </summary>
    public string SalvarImpressaoVenda(SATResposta Resposta, string InformacoesOpcionais = null
      , Image Logo = null, int quantidadeCaracteresLinhaSeparadora = 36, SATReqVenda_Pagamentos[] pagamentos = null)
    {
      // The new width stays on the instance, so later prints also use it instead of the printer's
      // count.
      this.QtdCaractereLinhaSeparadora = quantidadeCaracteresLinhaSeparadora;
      PrepararImpressao(Resposta, InformacoesOpcionais, Logo, pagamentos);
      return printer.SalvarArquivoPDF(document, documentCabecalho);
    }
    /// <summary>
    /// Fills `document` with the complete sale receipt without printing; both `ImprimirVenda` and
    /// `SalvarImpressaoVenda` call it and then pass the lists to the printer. The local `pedido` is
    /// the CFe being printed, not the class property.
    /// </summary>
    private void PrepararImpressao(SATResposta Resposta, string InformacoesOpcionais, Image Logo, SATReqVenda_Pagamentos[] sATReqPagto = null)
    {
      CFe pedido = new CFe();
      Boolean EhTeste = false;

      // A sale response takes priority; only when `Venda` is null does it read the end-to-end test
      // response and switch to test mode, which changes the extract number and adds a banner.
      if (Resposta.Venda != null)
      {
        pedido = Resposta.Venda.RespostaCFe;
        EhTeste = false;
      }
      else
      {
        pedido = Resposta.TesteFimAFim.RespostaCFe;
        EhTeste = true;
      }

      // Clearing first keeps a previous receipt's lines from being printed again on this reused
      // instance.
      documentCabecalho.Clear();
      document.Clear();

      DefinirCabecalho(Resposta, Logo);

      InserirSeparador();

      // Test receipts show a fixed extract number of zeros instead of the CFe's `nCFe`.
      if (EhTeste == true)
      {
        document.Add(new LinhaImpressao() { Texto = "Extrato nº 000000", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "Extrato nº " + pedido.infCFe.ide.nCFe, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        // `SAT_SP` prints "SAT" here; every other `TipoSat` value prints "MFE".
        document.Add(new LinhaImpressao() { Texto = "CUPOM FISCAL ELETRÔNICO - SAT", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "CUPOM FISCAL ELETRÔNICO - MFE", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }



      if (EhTeste == true)
      {
        string Simbolo = ">";

        document.Add(new LinhaImpressao() { Texto = "=  T E S T E  = ", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
        // Padding the one-character ">" to the full width with ">" gives a solid line of ">"
        // exactly as wide as a separator; with width 36 each of the three lines has 36 characters.
        document.Add(new LinhaImpressao() { Texto = Simbolo.PadRight(QtdCaractereLinhaSeparadora, Convert.ToChar(">")), Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
        document.Add(new LinhaImpressao() { Texto = Simbolo.PadRight(QtdCaractereLinhaSeparadora, Convert.ToChar(">")), Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
        document.Add(new LinhaImpressao() { Texto = Simbolo.PadRight(QtdCaractereLinhaSeparadora, Convert.ToChar(">")), Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }

      //Add CPF/ CNPJ e RAZÃO
      if (!String.IsNullOrEmpty(pedido.infCFe.dest.Item))
      {
        // The consumer block, with its own separator, appears only when the buyer's CPF/CNPJ is
        // filled; the name line prints even if `xNome` is empty.
        InserirSeparador();
        //Exemplo: Cpf ou CNPJ
        document.Add(new LinhaImpressao() { Texto = "CPF/CNPJ do Consumidor: " + pedido.infCFe.dest.Item, Formatacao = formatacaoRegular });
        //Exemplo: Razão Social ou Nome do consumidor
        document.Add(new LinhaImpressao() { Texto = "Razão Social/Nome: " + pedido.infCFe.dest.xNome, Formatacao = formatacaoRegular });
      }

      InserirSeparador();

      // The column header is chosen by width: up to 36 gets the compact labels, 37 to 56 the
      // medium ones, anything wider the spaced version. For example, width 48 falls in the second
      // case.
      if (QtdCaractereLinhaSeparadora <= 36)
      {
        document.Add(new LinhaImpressao() { Texto = "# |COD|DESC|QTD|UN |V UN|V TR|V ITEM", Formatacao = formatacaoRegular });
      }
      else if (QtdCaractereLinhaSeparadora <= 56)
      {
        document.Add(new LinhaImpressao() { Texto = "# |COD| DESC |QTD |UN |VL UN R$|(VL TR R$)*|VL ITEM R$", Formatacao = formatacaoRegular });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "# | COD | DESC   | QTD | UN | VL UN R$ | (VL TR R$)* | VL ITEM R$", Formatacao = formatacaoRegular });
      }

      InserirSeparador();

      // Each item prints optional extra info, then number, code and description, then the value
      // line, then optional discount, surcharge and ISSQN lines.
      foreach (CFeInfCFeDet item in pedido.infCFe.det)
      {
        if (!String.IsNullOrEmpty(item.infAdProd))
        {
          // `DividirString` breaks the text at the current width so long product notes wrap
          // instead of overflowing the paper.
          List<string> DividirAdProd = item.infAdProd.DividirString(QtdCaractereLinhaSeparadora);
          foreach (string Adprod in DividirAdProd)
          {
            document.Add(new LinhaImpressao() { Texto = Adprod, Formatacao = formatacaoItens });
          }
        }

        // Item number, product code and description are joined with spaces and wrapped as one
        // text, so a long description continues on the next line.
        List<string> DividirCodigoOuDescricaoProduto = (item.nItem + " " + item.prod.cProd + " " + item.prod.xProd).DividirString(QtdCaractereLinhaSeparadora);
        foreach (string CodigoOuDescricao in DividirCodigoOuDescricaoProduto)
        {
          document.Add(new LinhaImpressao() { Texto = CodigoOuDescricao, Formatacao = formatacaoItens });
        }

        // The value line has an empty left column, so `Definir2ColunasEsquerdaDireita` pushes "qty
        // unit X unit price (tax) item total" to the right edge when it fits. Because parsed
        // decimals keep their scale, "1.000" comes out as "1,000", not "1".
        LinhaImpressao detItem = new LinhaImpressao();
        // Each value is turned from "." to "," before Convert.ToDecimal, and is parsed with a
        // format that uses a comma as the decimal separator. For example, "2.500" becomes
        // "2,500" and is read as 2.5.
        detItem.Texto = Definir2ColunasEsquerdaDireita("",
          Convert.ToDecimal(item.prod.qCom.Replace(".", ","), formatoDecimalVirgula).ToString(formatoDecimalVirgula) + " " +
          item.prod.uCom + " X " +
          Convert.ToDecimal(item.prod.vUnCom.Replace(".", ","), formatoDecimalVirgula).ToString(formatoDecimalVirgula) + " ("
          + Convert.ToDecimal(item.imposto.vItem12741.Replace(".", ","), formatoDecimalVirgula).ToString(formatoDecimalVirgula) + ")     "
          + Convert.ToDecimal(item.prod.vProd.Replace(".", ","), formatoDecimalVirgula).ToString(formatoDecimalVirgula), QtdCaractereLinhaSeparadora);
        detItem.Formatacao = formatacaoItens;
        document.Add(detItem);

        // Discount and surcharge lines print only for a non-empty value above zero; the text shown
        // is the original value with "." turned into "," and a "-" or "+" prefix.
        if (!String.IsNullOrEmpty(item.prod.vDesc))
        {
          if (Convert.ToDecimal(item.prod.vDesc) > 0.0m)
          {
            document.Add(
              new LinhaImpressao()
              {
                Texto = Definir2ColunasEsquerdaDireita("desconto sobre item", "-" + item.prod.vDesc.Replace(".", ","), QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoItens
              });
          }
        }

        if (!String.IsNullOrEmpty(item.prod.vOutro))
        {
          if (Convert.ToDecimal(item.prod.vOutro) > 0.0m)
          {
            document.Add(
              new LinhaImpressao()
              {
                Texto = Definir2ColunasEsquerdaDireita("acréscimo sobre item", "+" + item.prod.vOutro.Replace(".", ","), QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoItens
              });
          }
        }

        //Dedução para IISQN - Indicador de Rateio de Desconto sub-total "N"
        try
        {
          // When the item's tax entry is not an ISSQN object the cast throws, the catch below
          // swallows it, and no deduction or base line is printed for that item; this is how ICMS
          // items skip this block.
          CFeInfCFeDetImpostoISSQN DeducaoBC = ((CFeInfCFeDetImpostoISSQN)item.imposto.Item);
          if (Convert.ToDecimal(DeducaoBC.vDeducISSQN) > 0.0m)
          {
            document.Add(
              new LinhaImpressao()
              {
                Texto = Definir2ColunasEsquerdaDireita("dedução para ISSQN", "[-" + DeducaoBC.vDeducISSQN.Replace(".", ",") + "]", QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoItens
              });
          }

          // The calculation base line is independent of the deduction line: either, both or
          // neither can print, each only when its value is above zero.
          if (Convert.ToDecimal(DeducaoBC.vBC) > 0.0m)
          {
            document.Add(
              new LinhaImpressao()
              {
                Texto = Definir2ColunasEsquerdaDireita("base de cálculo ISSQN", "[" + DeducaoBC.vBC.Replace(".", ",") + "]", QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoItens
              });
          }
        }
        catch (Exception ex)
        {
          //Nada a imprimir, não teve desconto.
        }
      }

      InserirLinhaEmBranco();

      // The gross total is printed as it arrives in the CFe, with no "." to "," conversion, unlike
      // the discount and surcharge totals below.
      document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Total bruto de itens:", pedido.infCFe.total.ICMSTot.vProd, QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });

      // Totals for discounts and surcharges print only when above zero, so a sale with none shows
      // just the gross line.
      if (Convert.ToDecimal(pedido.infCFe.total.ICMSTot.vDesc.Replace(".", ",")) > 0.0m)
      {
        document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Desconto sobre itens:", "-" + pedido.infCFe.total.ICMSTot.vDesc.Replace(".", ","), QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
      }

      if (Convert.ToDecimal(pedido.infCFe.total.ICMSTot.vOutro.Replace(".", ",")) > 0.0m)
      {
        document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Acréscimo sobre itens:", "+" + pedido.infCFe.total.ICMSTot.vOutro.Replace(".", ","), QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
      }

      // The subtotal adjustment is one XML choice: `ItemElementName` says whether `Item` holds a
      // surcharge or a discount, and only one of the two lines can appear.
      if (pedido.infCFe.total.DescAcrEntr != null)
      {
        if (pedido.infCFe.total.DescAcrEntr.ItemElementName == ItemChoiceType2.vAcresSubtot)
        {
          document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Acréscimo sobre subtotal:", "+" + pedido.infCFe.total.DescAcrEntr.Item, QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });

        }
        else if (pedido.infCFe.total.DescAcrEntr.ItemElementName == ItemChoiceType2.vDescSubtot)
        {
          document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Desconto sobre subtotal:", "-" + pedido.infCFe.total.DescAcrEntr.Item, QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
        }
      }

      // The short dashed rule is printed right-aligned in the large bold font, above the grand
      // total.
      document.Add(new LinhaImpressao() { Texto = "---------", Formatacao = formatacaoGrandeNegrito, Alinhamento = TipoAlinhamento.Direita });

      // Only at exactly 56 characters is the total padded to the full width; at every other width
      // the text goes out as is and relies on right alignment.
      if (QtdCaractereLinhaSeparadora == 56)
      {
        document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("", "TOTAL R$:           " + pedido.infCFe.total.vCFe, QtdCaractereLinhaSeparadora), Formatacao = formatacaoGrandeNegrito, Alinhamento = TipoAlinhamento.Direita });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "TOTAL R$:           " + pedido.infCFe.total.vCFe, Formatacao = formatacaoGrandeNegrito, Alinhamento = TipoAlinhamento.Direita });
      }

      InserirLinhaEmBranco();

      //Pagamentos
      decimal vCFe = Convert.ToDecimal(pedido.infCFe.total.vCFe.Replace(".", ","), formatoDecimalVirgula);
      // Sums every payment line printed below so that change can be computed as received minus the
      // CFe total.
      decimal totalRecebido = 0;

      // With a request payment array, cash is taken from the CFe (code "01") and every non-cash
      // method from the request; without the array, all payments come from the CFe.
      if (sATReqPagto != null)
      {
        // Only CFe payment entries with code "01" are listed and added to the total in this
        // branch.
        var pagamentos = pedido.infCFe.pgto.Where(p => p.cMP == "01");
        foreach (CFeInfCFeMP pagto in pagamentos)
        {
          document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita(SATCodigoPagamento.getDescricaoPagamento(pagto.cMP) + ":", pagto.vMP.Replace(".", ","), QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
          totalRecebido = totalRecebido + Convert.ToDecimal(pagto.vMP.Replace(".", ","), formatoDecimalVirgula);
        }
        if (sATReqPagto.Length > 0)
        {
          // Every request entry other than cash is printed with its enum name translated by
          // `SATCodigoPagamento` and its value formatted by the current culture.
          var pagamentosDMonetario = sATReqPagto.Where(p => p.MeioDePagamento != Enum_SAT_MeioPagamento.DINHEIRO);
          foreach (SATReqVenda_Pagamentos pagto in pagamentosDMonetario)
          {
            document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita(SATCodigoPagamento.getDescricaoPagamento(pagto.MeioDePagamento.ToString()) + ":", pagto.ValorPagamento.ToString(), QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
            totalRecebido = totalRecebido + Convert.ToDecimal(pagto.ValorPagamento);
          }
        }
      }
      else
      {
        // Prints each payment recorded in the CFe with its description and the amount converted to
        // comma form.
        foreach (CFeInfCFeMP pagto in pedido.infCFe.pgto)
        {
          document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita(SATCodigoPagamento.getDescricaoPagamento(pagto.cMP) + ":", pagto.vMP.Replace(".", ","), QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
          totalRecebido = totalRecebido + Convert.ToDecimal(pagto.vMP.Replace(".", ","), formatoDecimalVirgula);
        }
      }

      // Change is received minus total: for example, payments of 50,00 against a total of 42,30
      // give "7,70". If less was received than the total, the result is negative and printed with
      // its sign.
      document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Troco R$ :", (totalRecebido - vCFe).ToString(formatoDecimalVirgula), QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });

      //OBS FISCO
      if (pedido.infCFe.infAdic != null && pedido.infCFe.infAdic.obsFisco != null)
      {
        // Each fiscal observation prints as field name plus text, wrapped at the line width in the
        // item font.
        foreach (CFeInfCFeInfAdicObsFisco obs in pedido.infCFe.infAdic.obsFisco)
        {
          AdicionarLinha(obs.xCampo + " " + obs.xTexto, formatacaoItens, TipoAlinhamento.Esquerda);
        }
      }

      InserirSeparador();

      // DADOS DE ENTREGA
      if (pedido.infCFe.entrega != null)
      {
        // The delivery block appears only when the CFe carries delivery data, and it closes with
        // its own separator.
        document.Add(new LinhaImpressao() { Texto = "DADOS PARA ENTREGA", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
        InserirLinhaEmBranco();

        String xLgr = pedido.infCFe.entrega.xLgr;
        String nro = pedido.infCFe.entrega.nro;
        String xCpl = pedido.infCFe.entrega.xCpl;
        String xBairro = pedido.infCFe.entrega.xBairro;
        String xMun = pedido.infCFe.entrega.xMun;
        String xUF = pedido.infCFe.entrega.UF;

        // Street, number and complement form one wrapped text; district, city and state form
        // another. Empty parts still leave their commas and dashes in place.
        List<String> DividirEndereço = ("Endereço: " + xLgr + ", " + nro + " " + xCpl).DividirString(QtdCaractereLinhaSeparadora);
        List<String> DividirLocal = (xBairro + " - " + xMun + " - " + xUF).DividirString(QtdCaractereLinhaSeparadora);

        foreach (var linha in DividirEndereço)
          AdicionarLinha(linha, formatacaoItens, TipoAlinhamento.Esquerda);
        foreach (var linha in DividirLocal)
          AdicionarLinha(linha, formatacaoItens, TipoAlinhamento.Esquerda);

        InserirSeparador();
      }

      //OBSERVAÇÕES CONTRIBUINTE
      document.Add(new LinhaImpressao() { Texto = "OBSERVAÇÕES DO CONTRIBUINTE", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      // The contributor notes heading always prints; the wrapped `infCpl` text follows only when
      // it is present.
      InserirLinhaEmBranco();
      if (pedido.infCFe.infAdic != null && !String.IsNullOrEmpty(pedido.infCFe.infAdic.infCpl))
      {
        List<string> DividirInfCpl = pedido.infCFe.infAdic.infCpl.DividirString(QtdCaractereLinhaSeparadora);
        foreach (string InfCpl in DividirInfCpl)
        {
          document.Add(new LinhaImpressao() { Texto = InfCpl, Formatacao = formatacaoItens });
        }
      }

      InserirLinhaEmBranco();
      InserirLinhaEmBranco();

      //VALOR TRIBUTO
      AdicionarLinha("* Valor aproximado dos tributos do item.", formatacaoRegular, TipoAlinhamento.Esquerda);

      // The tax-total line and the law reference appear only when the CFe has `vCFeLei12741`; the
      // asterisk note above them always prints.
      if (pedido.infCFe.total.vCFeLei12741 != null)
      {
        AdicionarLinha(Definir2ColunasEsquerdaDireita("Valor aproximado dos tributos deste cupom R$ : ",
          Convert.ToDecimal(pedido.infCFe.total.vCFeLei12741.Replace(".", ","), formatoDecimalVirgula).ToString(formatoDecimalVirgula), QtdCaractereLinhaSeparadora), formatacaoRegular, TipoAlinhamento.Esquerda);
        AdicionarLinha("(conforme Lei Federal 12.741/2012)", formatacaoRegular, TipoAlinhamento.Esquerda);
      }

      InserirSeparador();

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        document.Add(new LinhaImpressao() { Texto = "SAT Nº " + pedido.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "MFE Nº " + pedido.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      //Data e hora de emissão

      string dEmi = pedido.infCFe.ide.dEmi;
      string hEmi = pedido.infCFe.ide.hEmi;

      // `dEmi` is read as year in characters 0 to 3, month 4 to 5 and day 6 to 7, and `hEmi` as
      // hour, minute and second in pairs, so the output is "DD/MM/AAAA HH:MM:SS". Shorter strings
      // make `Substring` throw.
      string ano = dEmi.Substring(0, 4);
      string mes = dEmi.Substring(4, 2);
      string dia = dEmi.Substring(6, 2);

      string horas = hEmi.Substring(0, 2);
      string minutos = hEmi.Substring(2, 2);
      string segundos = hEmi.Substring(4, 2);
      string DataHoraEmissao = (dia + "/" + mes + "/" + ano + " " + horas + ":" + minutos + ":" + segundos);
      document.Add(new LinhaImpressao() { Texto = DataHoraEmissao, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });


      InserirLinhaEmBranco();

      //CHAVE
      string ChaveRetirarCFe = pedido.infCFe.Id.Replace("CFe", "");
      string ChaveConsulta = ChaveRetirarCFe;
      // Because the loop adds 1 and then 4, `x` takes the values 4, 9, 14 … 54: eleven inserts,
      // each one placed after another group of four, which yields groups of four separated by
      // spaces. The key must have at least 44 characters after "CFe" is removed, otherwise
      // `Insert` throws; with exactly 44 the last space falls at the end.
      for (int x = 4; x < 55; x++, x += 4)
      {
        ChaveConsulta = ChaveConsulta.Insert(x, " ");
      }

      document.Add(new LinhaImpressao() { Texto = ChaveConsulta, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      // The barcode gets the key without spaces, while the line above prints the spaced version
      // for reading.
      document.Add(new LinhaImpressao() { BarCode = ChaveRetirarCFe, Formatacao = formatacaoRegular });

      //OBTER CAMPOS PARA QR CODE
      string CPFCNPJ = pedido.infCFe.dest.Item;
      string ValorTotal = pedido.infCFe.total.vCFe;

      //Montar texto para gerar o QR Code.
      string QrCODE = ChaveRetirarCFe + "|" + dEmi + hEmi + "|" +
        ValorTotal + "|" + CPFCNPJ + "|" + pedido.infCFe.ide.assinaturaQRCODE;
      // The QR payload is pipe-separated: key, date and time joined without separators, total as
      // in the CFe, buyer CPF/CNPJ (empty if none) and the signature from `ide`.
      document.Add(new LinhaImpressao() { QRCode = QrCODE, Formatacao = formatacaoNegrito });

      //Obter informações obrigatórias, do tipo de sat.
      List<string> LinhaInfoObrigatoria = new List<string>();
      // Returns the app message wrapped at the current width for the two known device types; for
      // any other type the empty list passes through unchanged and nothing is printed.
      LinhaInfoObrigatoria = GetTextoAbaixoDoQrCode(Resposta, LinhaInfoObrigatoria);

      foreach (string Linha in LinhaInfoObrigatoria)
      {
        document.Add(new LinhaImpressao() { Texto = Linha, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      }

      InserirSeparador();

      // Caller-supplied text goes last as a single line, without wrapping, followed by a blank
      // line.
      if (!String.IsNullOrEmpty(InformacoesOpcionais))
      {
        document.Add(new LinhaImpressao() { Texto = InformacoesOpcionais, Formatacao = formatacaoRegular });
        InserirLinhaEmBranco();
      }
    }

    /// <summary>
    /// Retorna a mensagem de perceba que o SAT é obrigatoria por lei.
    /// </summary>
    private List<string> GetTextoAbaixoDoQrCode(SATResposta Resposta, List<string> LinhaInfoObrigatoria)
    {
      // Both checks run on their own, but a device type can match at most one of them; each
      // replaces the incoming list rather than adding to it.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        LinhaInfoObrigatoria = ("Consulte o QR Code pelo aplicativo \"De olho na nota\", disponível na AppStore (Apple) e PlayStore (Android)").DividirString(QtdCaractereLinhaSeparadora);
      }

      if (Resposta.TipoSat == Enum_SAT_TipoSAT.MFE_CE)
      {
        LinhaInfoObrigatoria = ("Consulte o QR Code pelo aplicativo  \"Sua Nota Tem Valor\", disponível na AppStore (Apple) e PlayStore (Android)").DividirString(QtdCaractereLinhaSeparadora);
      }

      return LinhaInfoObrigatoria;
    }

    /// <summary>
    /// Wraps raw XML into a successful sale response of the given device type and prints it through
    /// the main overload, without optional text. Only `RespostaXML` is set here, so the CFe used
    /// for printing is the one `RespostaCFe` gives back for that XML.
    /// </summary>
    public void ImprimirVenda(string XML, Enum_SAT_TipoSAT TipoSAT, Image Logo = null, SATReqVenda_Pagamentos[] sATReqPagto = null)
    {
      SATResposta Resposta = new SATResposta();
      Resposta.Venda = new SATResposta_Vendas();
      Resposta.Venda.RespostaXML = XML;
      Resposta.TipoSat = TipoSAT;
      Resposta.Sucesso = true;

      ImprimirVenda(Resposta, null, Logo, sATReqPagto);

    }

    /// <summary>
    /// Prints a short receipt with header, extract number, buyer, total, notes, tax note, device
    /// number, date, key, barcode and QR code, but no item or payment section. It reads only
    /// `Resposta.Venda`, so it expects a sale response and has no test mode.
    /// </summary>
    public void ImprimirVendaResumida(SATResposta Resposta, string InformacoesOpcionais = null, Image Logo = null)
    {
      CFe pedido = Resposta.Venda.RespostaCFe;

      documentCabecalho.Clear();
      document.Clear();

      DefinirCabecalho(Resposta, Logo);

      InserirSeparador();


      //Extrato
      document.Add(new LinhaImpressao() { Texto = "Extrato nº " + pedido.infCFe.ide.nCFe, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        document.Add(new LinhaImpressao() { Texto = "CUPOM FISCAL ELETRÔNICO - SAT", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "CUPOM FISCAL ELETRÔNICO - MFE", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }

      //Add CPF/ CNPJ e RAZÃO
      if (!String.IsNullOrEmpty(pedido.infCFe.dest.Item))
      {
        InserirSeparador();
        //Exemplo: Cpf ou CNPJ
        document.Add(new LinhaImpressao() { Texto = "CPF/CNPJ do Consumidor: " + pedido.infCFe.dest.Item, Formatacao = formatacaoRegular });
        //Exemplo: Razão Social ou Nome do consumidor
        document.Add(new LinhaImpressao() { Texto = "Razão Social/Nome: " + pedido.infCFe.dest.xNome, Formatacao = formatacaoRegular });
      }

      //VALOR TOTAL
      document.Add(new LinhaImpressao() { Texto = "TOTAL R$:           " + pedido.infCFe.total.vCFe, Formatacao = formatacaoGrandeNegrito, Alinhamento = TipoAlinhamento.Direita });

      InserirSeparador();

      //OBSERVAÇÕES CONTRIBUINTE
      document.Add(new LinhaImpressao() { Texto = "OBSERVAÇÕES DO CONTRIBUINTE", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      InserirLinhaEmBranco();
      if (pedido.infCFe.infAdic != null && !String.IsNullOrEmpty(pedido.infCFe.infAdic.infCpl))
      {
        List<string> DividirInfCpl = pedido.infCFe.infAdic.infCpl.DividirString(QtdCaractereLinhaSeparadora);
        foreach (string InfCpl in DividirInfCpl)
        {
          document.Add(new LinhaImpressao() { Texto = InfCpl, Formatacao = formatacaoItens });
        }
      }

      //VALOR TRIBUTO
      InserirLinhaEmBranco();
      InserirLinhaEmBranco();

      document.Add(new LinhaImpressao() { Texto = "* Valor aproximado dos tributos do item.", Formatacao = formatacaoRegular });
      if (pedido.infCFe.total.vCFeLei12741 != null)
      {
        document.Add(new LinhaImpressao() { Texto = Definir2ColunasEsquerdaDireita("Valor aproximado dos tributos deste cupom R$ : ",
            Convert.ToDecimal(pedido.infCFe.total.vCFeLei12741.Replace(".", ","), formatoDecimalVirgula).ToString(formatoDecimalVirgula),
            QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });

        document.Add(new LinhaImpressao() { Texto = "(conforme Lei Federal 12.741/2012)", Formatacao = formatacaoRegular });
      }

      InserirSeparador();

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        document.Add(new LinhaImpressao() { Texto = "SAT Nº " + pedido.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "MFE Nº " + pedido.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      //Data e hora de emissão

      string dEmi = pedido.infCFe.ide.dEmi;
      string hEmi = pedido.infCFe.ide.hEmi;

      string ano = dEmi.Substring(0, 4);
      string mes = dEmi.Substring(4, 2);
      string dia = dEmi.Substring(6, 2);

      string horas = hEmi.Substring(0, 2);
      string minutos = hEmi.Substring(2, 2);
      string segundos = hEmi.Substring(4, 2);
      string DataHoraEmissao = (dia + "/" + mes + "/" + ano + " " + horas + ":" + minutos + ":" + segundos);
      document.Add(new LinhaImpressao() { Texto = DataHoraEmissao, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });

      InserirLinhaEmBranco();

      //CHAVE
      string ChaveRetirarCFe = pedido.infCFe.Id.Replace("CFe", "");
      string ChaveConsulta = ChaveRetirarCFe;
      for (int x = 4; x < 55; x++, x += 4)
      {
        ChaveConsulta = ChaveConsulta.Insert(x, " ");
      }

      document.Add(new LinhaImpressao() { Texto = ChaveConsulta, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      document.Add(new LinhaImpressao() { BarCode = ChaveRetirarCFe, Formatacao = formatacaoRegular });

      //OBTER CAMPOS PARA QR CODE
      string CPFCNPJ = pedido.infCFe.dest.Item;
      string ValorTotal = pedido.infCFe.total.vCFe;

      //Montar texto para gerar o QR Code.
      string QrCODE = ChaveRetirarCFe + "|" + dEmi + hEmi + "|" +
        ValorTotal + "|" + CPFCNPJ + "|" + pedido.infCFe.ide.assinaturaQRCODE;
      document.Add(new LinhaImpressao() { QRCode = QrCODE, Formatacao = formatacaoNegrito });

      //Obter informações obrigatórias, do tipo de sat.
      List<string> LinhaInfoObrigatoria = new List<string>();
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        LinhaInfoObrigatoria = ("Consulte o QR Code pelo aplicativo \"De olho na nota\", disponível na AppStore (Apple) e PlayStore (Android)").DividirString(QtdCaractereLinhaSeparadora);
      }

      if (Resposta.TipoSat == Enum_SAT_TipoSAT.MFE_CE)
      {
        LinhaInfoObrigatoria = ("Consulte o QR Code pelo aplicativo  \"Sua Nota Tem Valor\", disponível na AppStore (Apple) e PlayStore (Android)").DividirString(QtdCaractereLinhaSeparadora);
      }

      foreach (string Linha in LinhaInfoObrigatoria)
      {
        document.Add(new LinhaImpressao() { Texto = Linha, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      }

      InserirSeparador();

      if (!String.IsNullOrEmpty(InformacoesOpcionais))
      {
        document.Add(new LinhaImpressao() { Texto = InformacoesOpcionais, Formatacao = formatacaoRegular });
        InserirLinhaEmBranco();
      }

      document.Add(new LinhaImpressao() { Texto = "EXEMPLO SISTEMAS - (00) 0000-0000", Formatacao = formatacaoRegular });

      printer.Imprimir(document, documentCabecalho);


    }

    /// <summary>
    /// Prints the cancellation receipt in two halves: first the data of the cancelled CFe (its key
    /// from `chCanc`, date and time from `infCFe`), then the data of the cancellation CFe itself
    /// (key from `Id`, date and time from `ide`). Each half has its own key text, barcode and QR
    /// code.
    /// </summary>
    public void ImprimirCancelamento(SATResposta Resposta, Image Logo = null)
    {

      CFeCanc pedidoCancelado = Resposta.Cancelamento.RespostaCFe;

      documentCabecalho.Clear();
      document.Clear();

      DefinirCabecalhoCancelamento(Resposta, Logo);

      InserirSeparador();

      document.Add(new LinhaImpressao() { Texto = "Extrato nº " + pedidoCancelado.infCFe.ide.nCFe, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        document.Add(new LinhaImpressao() { Texto = "CUPOM FISCAL ELETRÔNICO - SAT", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "CUPOM FISCAL ELETRÔNICO - MFE", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }

      document.Add(new LinhaImpressao() { Texto = "CANCELAMENTO", Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });

      //Add CPF/ CNPJ e RAZÃO
      InserirSeparador();
      document.Add(new LinhaImpressao() { Texto = "DADOS DO CUPOM FISCAL ELETRÔNICO CANCELADO", Formatacao = formatacaoNegrito });
      if (!String.IsNullOrEmpty(pedidoCancelado.infCFe.dest.Item))
      {
        //Exemplo: Cpf ou CNPJ
        document.Add(new LinhaImpressao() { Texto = "CPF/CNPJ do Consumidor: " + pedidoCancelado.infCFe.dest.Item, Formatacao = formatacaoRegular });
      }
      document.Add(new LinhaImpressao() { Texto = "TOTAL R$ " + pedidoCancelado.infCFe.total.vCFe.Replace(".", ","), Formatacao = formatacaoNegrito });

      InserirLinhaEmBranco();

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        document.Add(new LinhaImpressao() { Texto = "SAT Nº " + pedidoCancelado.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "MFE Nº " + pedidoCancelado.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      //Data e hora de emissão
      string dEmi = pedidoCancelado.infCFe.dEmi;
      // This first date comes from `infCFe.dEmi`/`hEmi`, which differ from the `ide` fields used
      // for the second half; the same character positions as in the sale receipt apply.
      string hEmi = pedidoCancelado.infCFe.hEmi;
      string ano = dEmi.Substring(0, 4);
      string mes = dEmi.Substring(4, 2);
      string dia = dEmi.Substring(6, 2);
      string horas = hEmi.Substring(0, 2);
      string minutos = hEmi.Substring(2, 2);
      string segundos = hEmi.Substring(4, 2);
      string DataHoraEmissao = (dia + "/" + mes + "/" + ano + " " + horas + ":" + minutos + ":" + segundos);
      document.Add(new LinhaImpressao() { Texto = DataHoraEmissao, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });

      InserirLinhaEmBranco();

      // CHAVE DO CUPOM CANCELADO
      string ChaveCanceladaRetirarCFe = pedidoCancelado.infCFe.chCanc.Replace("CFe", "");
      // Same spacing loop as the sale key, applied to the cancelled cupom's key.
      string ChaveCanceladaConsulta = ChaveCanceladaRetirarCFe;
      for (int x = 4; x < 55; x++, x += 4)
      {
        ChaveCanceladaConsulta = ChaveCanceladaConsulta.Insert(x, " ");
      }

      document.Add(new LinhaImpressao() { Texto = ChaveCanceladaConsulta, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      document.Add(new LinhaImpressao() { BarCode = ChaveCanceladaRetirarCFe, Formatacao = formatacaoRegular });

      // OBTER CAMPOS PARA QR CODE
      string CPFCNPJCancelado = pedidoCancelado.infCFe.dest.Item;
      string ValorTotalCancelado = pedidoCancelado.infCFe.total.vCFe;

      //Montar texto para gerar o QR Code.
      string QrCODECancelado = ChaveCanceladaRetirarCFe + "|" + dEmi + hEmi + "|" +
        ValorTotalCancelado + "|" + CPFCNPJCancelado + "|" + pedidoCancelado.infCFe.ide.assinaturaQRCODE;
      document.Add(new LinhaImpressao() { QRCode = QrCODECancelado, Formatacao = formatacaoNegrito });

      InserirLinhaEmBranco();
      InserirSeparador();

      document.Add(new LinhaImpressao() { Texto = "DADOS DO CUPOM FISCAL ELETRÔNICO DE CANCELAMENTO", Formatacao = formatacaoNegrito });

      InserirLinhaEmBranco();

      //Dependendo do parametro, Equipamento SAT, mostra "MFE" como modelo fiscal.
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        document.Add(new LinhaImpressao() { Texto = "SAT Nº " + pedidoCancelado.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      else
      {
        document.Add(new LinhaImpressao() { Texto = "MFE Nº " + pedidoCancelado.infCFe.ide.nserieSAT, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      }
      //Data e hora de emissão
      string dEmiCancelado = pedidoCancelado.infCFe.ide.dEmi;
      // The cancellation CFe's own emission date and time, split by the same positions as above.
      string hEmiCancelado = pedidoCancelado.infCFe.ide.hEmi;
      string anoCancelado = dEmiCancelado.Substring(0, 4);
      string mesCancelado = dEmiCancelado.Substring(4, 2);
      string diaCancelado = dEmiCancelado.Substring(6, 2);
      string horasCancelado = hEmiCancelado.Substring(0, 2);
      string minutosCancelado = hEmiCancelado.Substring(2, 2);
      string segundosCancelado = hEmiCancelado.Substring(4, 2);
      string DataHoraEmissaoCancelado = (diaCancelado + "/" + mesCancelado + "/" + anoCancelado + " " + horasCancelado + ":" + minutosCancelado + ":" + segundosCancelado);
      document.Add(new LinhaImpressao() { Texto = DataHoraEmissaoCancelado, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });

      InserirLinhaEmBranco();

      // CHAVE DO CUPOM DE CANCELAMENTO
      string ChaveCancelamentoRetirarCFe = pedidoCancelado.infCFe.Id.Replace("CFe", "");
      // The cancellation CFe's `Id` with "CFe" removed is the second key printed and encoded in
      // the second barcode and QR code.
      string ChaveCancelamentoConsulta = ChaveCancelamentoRetirarCFe;
      for (int x = 4; x < 55; x++, x += 4)
      {
        ChaveCancelamentoConsulta = ChaveCancelamentoConsulta.Insert(x, " ");
      }

      document.Add(new LinhaImpressao() { Texto = ChaveCancelamentoConsulta, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });
      document.Add(new LinhaImpressao() { BarCode = ChaveCancelamentoRetirarCFe, Formatacao = formatacaoRegular });

      // OBTER CAMPOS PARA QR CODE
      string CPFCNPJCancelamento = pedidoCancelado.infCFe.dest.Item;
      string ValorTotalCancelamento = pedidoCancelado.infCFe.total.vCFe;

      //Montar texto para gerar o QR Code.
      string QrCODECancelamento = ChaveCancelamentoRetirarCFe + "|" + dEmiCancelado + hEmiCancelado + "|" +
        ValorTotalCancelamento + "|" + CPFCNPJCancelamento + "|" + pedidoCancelado.infCFe.ide.assinaturaQRCODE;
      document.Add(new LinhaImpressao() { QRCode = QrCODECancelamento, Formatacao = formatacaoNegrito });

      //Obter informações obrigatórias, do tipo de sat.
      List<string> LinhaInfoObrigatoria = new List<string>();
      if (Resposta.TipoSat == Enum_SAT_TipoSAT.SAT_SP)
      {
        LinhaInfoObrigatoria = ("Consulte o QR Code pelo aplicativo \"De olho na nota\", disponível na AppStore (Apple) e PlayStore (Android)").DividirString(QtdCaractereLinhaSeparadora);
      }

      if (Resposta.TipoSat == Enum_SAT_TipoSAT.MFE_CE)
      {
        LinhaInfoObrigatoria = ("Consulte o QR Code pelo aplicativo  \"Sua Nota Tem Valor\", disponível na AppStore (Apple) e PlayStore (Android)").DividirString(QtdCaractereLinhaSeparadora);
      }

      foreach (string Linha in LinhaInfoObrigatoria)
      {
        document.Add(new LinhaImpressao() { Texto = Linha, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      }

      InserirSeparador();
      document.Add(new LinhaImpressao() { Texto = "EXEMPLO SISTEMAS - 0800 000 0000", Formatacao = formatacaoRegular });

      printer.Imprimir(document, documentCabecalho);

    }
    /// <summary>
    /// Chooses the sale or test CFe the same way `PrepararImpressao` does, then adds logo, trade
    /// name, legal name, address, city with state and the registration line to `document`, wrapping
    /// each text at the current width.
    /// </summary>
    private void DefinirCabecalho(SATResposta Resposta, Image Logo = null)
    {
      CFe pedido = new CFe();

      if (Resposta.Venda != null)
      {
        pedido = Resposta.Venda.RespostaCFe;
      }
      else
      {
        pedido = Resposta.TesteFimAFim.RespostaCFe;
      }

      if (Logo != null)
      {
        document.Add(new LinhaImpressao() { Imagem = Logo, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      }

      AdicionarLinha(pedido.infCFe.emit.xFant, formatacaoNegrito, TipoAlinhamento.Centralizado);
      AdicionarLinha(pedido.infCFe.emit.xNome, formatacaoRegular, TipoAlinhamento.Centralizado);

      AdicionarLinha(pedido.infCFe.emit.enderEmit.xLgr + ", " + pedido.infCFe.emit.enderEmit.nro, formatacaoRegular, TipoAlinhamento.Centralizado);
      AdicionarLinha(pedido.infCFe.emit.enderEmit.xCpl + ", " + pedido.infCFe.emit.enderEmit.xBairro, formatacaoRegular, TipoAlinhamento.Centralizado);
      // The state shown comes from translating the numeric `cUF` through `CodigoUF`, not from a
      // field in the issuer address.
      AdicionarLinha(pedido.infCFe.emit.enderEmit.xMun + " - " + CodigoUF.getCodigoUF(pedido.infCFe.ide.cUF), formatacaoRegular, TipoAlinhamento.Centralizado);

      string CNPJ = "CNPJ: " + pedido.infCFe.emit.CNPJ;
      string IE = " IE: " + pedido.infCFe.emit.IE;
      // A null `IM` adds nothing when concatenated, so the line ends after the IE part whenever
      // the municipal registration is empty.
      string IM = null;
      if (!String.IsNullOrEmpty(pedido.infCFe.emit.IM))
      {
        IM = " IM: " + pedido.infCFe.emit.IM;
      }

      AdicionarLinha(CNPJ + IE + IM, formatacaoRegular, TipoAlinhamento.Centralizado);
    }

    /// <summary>
    /// Splits a text at the current width and adds one line per piece, all with the same style and
    /// alignment.
    /// </summary>
    private void AdicionarLinha(string texto, FormatacaoLinhaImpressao formatacao, TipoAlinhamento alinhamento)
    {
      foreach (var linha in texto.DividirString(QtdCaractereLinhaSeparadora))
      {
        document.Add(new LinhaImpressao() { Texto = linha, Formatacao = formatacao, Alinhamento = alinhamento });
      }
    }

    /// <summary>
    /// Builds the same header as `DefinirCabecalho` from the cancellation CFe, but adds each text
    /// as a single line without wrapping.
    /// </summary>
    private void DefinirCabecalhoCancelamento(SATResposta Resposta, Image Logo = null)
    {
      CFeCanc pedidoCancelado = Resposta.Cancelamento.RespostaCFe;

      if (Logo != null)
      {
        document.Add(new LinhaImpressao() { Imagem = Logo, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      }

      document.Add(new LinhaImpressao() { Texto = pedidoCancelado.infCFe.emit.xFant, Formatacao = formatacaoNegrito, Alinhamento = TipoAlinhamento.Centralizado });

      document.Add(new LinhaImpressao() { Texto = pedidoCancelado.infCFe.emit.xNome, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });

      document.Add(new LinhaImpressao() { Texto = pedidoCancelado.infCFe.emit.enderEmit.xLgr + ", " + pedidoCancelado.infCFe.emit.enderEmit.nro, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      document.Add(new LinhaImpressao() { Texto = pedidoCancelado.infCFe.emit.enderEmit.xCpl + ", " + pedidoCancelado.infCFe.emit.enderEmit.xBairro, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
      document.Add(new LinhaImpressao() { Texto = pedidoCancelado.infCFe.emit.enderEmit.xMun + " - " + CodigoUF.getCodigoUF(pedidoCancelado.infCFe.ide.cUF), Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });

      string CNPJ = "CNPJ: " + pedidoCancelado.infCFe.emit.CNPJ;
      string IE = " IE: " + pedidoCancelado.infCFe.emit.IE;
      string IM = null;
      if (!String.IsNullOrEmpty(pedidoCancelado.infCFe.emit.IM))
      {
        IM = " IM: " + pedidoCancelado.infCFe.emit.IM;
      }

      document.Add(new LinhaImpressao() { Texto = CNPJ + IE + IM, Formatacao = formatacaoRegular, Alinhamento = TipoAlinhamento.Centralizado });
    }

    /// <summary>
    /// A row of dashes exactly as wide as the current line width; for width 36 this is 36 dashes.
    /// </summary>
    private void InserirSeparador()
    {
      document.Add(new LinhaImpressao() { Texto = new string('-', QtdCaractereLinhaSeparadora), Formatacao = formatacaoRegular });
    }

    /// <summary>
    /// Uses a single space instead of an empty string so the line still holds text.
    /// </summary>
    private void InserirLinhaEmBranco()
    {
      document.Add(new LinhaImpressao() { Texto = " ", Formatacao = formatacaoRegular });
    }

    /// <summary>
    /// Returns the left text padded with spaces so that the right text ends at the limit. For
    /// example, "Troco R$ :" (10 chars), "7,70" (4) and limit 36 give a left part padded to 32 and
    /// a 36-character result. When the left text is already longer than that space, no padding is
    /// added and the result is longer than the limit.
    /// </summary>
    private string Definir2ColunasEsquerdaDireita(string ColunaEsquerda, string ColunaDireita, int QtdEspacamentoLimite)
    {
      int CaracterColunaEsquerda = ColunaEsquerda.Length;
      int CaracterColunaDireita = ColunaDireita.Length;

      int LimiteEspaço = QtdEspacamentoLimite - CaracterColunaDireita;

      string colunaEsquerdaFormat = ColunaEsquerda;

      // When the right text alone fills or exceeds the limit, the padding width is zero or
      // negative and the two texts are simply joined.
      if (LimiteEspaço > 0)
      {
        colunaEsquerdaFormat = ColunaEsquerda.PadRight(LimiteEspaço);
      }

      return colunaEsquerdaFormat + ColunaDireita;
    }
  }
}
