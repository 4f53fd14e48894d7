/*
 * Builds the line-by-line layout of an NFC-e consumer receipt (DANFE) for a thermal printer and,
 * on request, sends it to print. A constructor fixes the printable line width and the fonts, and
 * every later layout choice branches on that width. Each generator clears the shared `document`
 * list and then appends to it in a fixed order: issuer header, title, item table, totals, payments
 * and change, consultation URL, access key, consumer data, QR code, tax note and free texts. The
 * generator returns a DadosImpressao that points at those same instance lists. ImprimirDanfe runs
 * the reduced generator and hands its lists to the Impressora, so calls on one instance must not
 * overlap.
 */
using NFeManager.Impressao.CustomExtensions;
using NFeManager.Impressao.Util;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using Mireria.PrintManager;
using Mireria.PrintManager.Documentos;
using Mireria.PrintManager.Enums;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text;

namespace NFeManager.Impressao
{
    /// <summary>
    /// Holds the printer, the resolved line width, four formats and the line lists that every
    /// helper appends to; one instance is reused across receipts by clearing the lists at the start
    /// of each generator.
    /// </summary>
    public class ImpressaoNFCe
    {
        #region Properties

        /// <summary>
        /// Result of a generator: the header lines and the body lines that Impressora.Imprimir
        /// takes as separate arguments.
        /// </summary>
        public class DadosImpressao
        {
            /// <summary>
            /// Header lines; the generators fill this from documentCabecalho.
            /// </summary>
            public List<LinhaCabecalho> dadosCabecalho { get; set; }
            /// <summary>
            /// Body lines in print order; each entry carries text, an image or a QR payload plus
            /// its format and alignment.
            /// </summary>
            public List<LinhaImpressao> dadosGerais { get; set; }
        }


        /// <summary>
        /// Target device; the second constructor creates it, and ImprimirDanfe sends the built
        /// lines to it.
        /// </summary>
        private Impressora printer { get; set; }
        /// <summary>
        /// Header lines shared with the DadosImpressao that the generators return; each generator
        /// clears it at its start.
        /// </summary>
        private List<LinhaCabecalho> documentCabecalho { get; set; }
        /// <summary>
        /// Body being built: every private helper (separator, blank line, header, AdicionarLinha)
        /// appends here, so the order of the helper calls is the printed order.
        /// </summary>
        private List<LinhaImpressao> document { get; set; }
        /// <summary>
        /// Courier New 7 pt regular; a fixed-pitch font, so a character count matches a column
        /// count, which the width checks and padding depend on.
        /// </summary>
        private FormatacaoLinhaImpressao formatacaoRegular { get; set; }
        private FormatacaoLinhaImpressao formatacaoNegrito { get; set; }
        /// <summary>
        /// Format of item lines; same face and size as the regular one, but kept apart so item text
        /// can be restyled alone.
        /// </summary>
        private FormatacaoLinhaImpressao formatacaoItens { get; set; }
        /// <summary>
        /// Courier New 16 pt bold, used for contributor lines that contain "CHAMADA".
        /// </summary>
        private FormatacaoLinhaImpressao formatacaoGrandeNegrito { get; set; }

        /// <summary>
        /// Printable characters per line. It sizes separators, wraps every long text, right-aligns
        /// two-column rows and picks the variants of column headers, ID lines, access key and QR
        /// alignment.
        /// </summary>
        private int QtdCaractereLinhaSeparadora { get; set; }
        /// <summary>
        /// Set to QUANTIDADE_CARACRETES_QRCODE by both constructors.
        /// </summary>
        private int QtdCaractereLinhaQRCode { get; set; }
        /// <summary>
        /// Value copied into QtdCaractereLinhaQRCode at construction.
        /// </summary>
        private const int QUANTIDADE_CARACRETES_QRCODE = 32;

        #endregion

        #region Métodos

        /// <summary>
        /// Uses an Impressora the caller already built. An explicit width wins; otherwise the
        /// printer's own count is used, and if that is zero too the width falls back to 54.
        /// </summary>
        public ImpressaoNFCe(Impressora mImpressora, int QtdCaractImprimiveis = 0)
        {
            printer = mImpressora;
            documentCabecalho = new List<LinhaCabecalho>();
            document = new List<LinhaImpressao>();

            // Zero is the "not given" value of the optional argument. Example: argument 0 and a
            // printer that reports 48 give a width of 48; argument 42 gives 42 whatever the
            // printer reports.
            if (QtdCaractImprimiveis == 0)
            {
                // A printer that reports zero characters gets the default of 54 columns, so later
                // padding and separator lengths are never zero.
                if (printer.QuantidadeCaracteresImprimiveis == 0)
                {
                    QtdCaractereLinhaSeparadora = 54;
                }
                else
                {
                    QtdCaractereLinhaSeparadora = printer.QuantidadeCaracteresImprimiveis;
                }
            }
            else
            {
                QtdCaractereLinhaSeparadora = QtdCaractImprimiveis;
            }

            // Each constructor ends by setting the QR-code count and the fonts, so all four
            // formats exist before any generator runs.
            QtdCaractereLinhaQRCode = QUANTIDADE_CARACRETES_QRCODE;
            // The formats must be created here, because every document.Add in the generators reads
            // them.
            DefinirFontes();
        }

        /// <summary>
        /// Builds the Impressora itself from name, port/IP and model, then resolves the width with
        /// the same three-step rule as the other constructor: argument, then the printer's count,
        /// then 54.
        /// </summary>
        public ImpressaoNFCe(string NomeImpressora, string PortaIP, string ModeloImpressora, int QtdCaractImprimiveis = 0)
        {
            // The width check below reads printer.QuantidadeCaracteresImprimiveis, so the printer
            // must be created first.
            printer = new Impressora(NomeImpressora, PortaIP, ModeloImpressora);
            documentCabecalho = new List<LinhaCabecalho>();
            document = new List<LinhaImpressao>();

            if (QtdCaractImprimiveis == 0)
            {
                if (printer.QuantidadeCaracteresImprimiveis == 0)
                {
                    QtdCaractereLinhaSeparadora = 54;
                }
                else
                {
                    QtdCaractereLinhaSeparadora = printer.QuantidadeCaracteresImprimiveis;
                }
            }
            else
            {
                QtdCaractereLinhaSeparadora = QtdCaractImprimiveis;
            }

            QtdCaractereLinhaQRCode = QUANTIDADE_CARACRETES_QRCODE;
            DefinirFontes();
        }

        /// <summary>
        /// Creates the four line formats. Each is a Font together with a FontStyle kept in Estilo,
        /// so a consumer of the format can read the style without inspecting the font.
        /// </summary>
        private void DefinirFontes()
        {
            // Base regular face; the regular format wraps it in a new Font with an explicit
            // Regular style.
            var fnt = new Font("Courier New", 7);
            formatacaoRegular = new FormatacaoLinhaImpressao()
            {
                Fonte = new Font(fnt, FontStyle.Regular),
                Estilo = FontStyle.Regular
            };

            // Reuses the regular Font object and marks boldness only through Estilo, so bold
            // rendering depends on how the printer library reads Estilo.
            formatacaoNegrito = new FormatacaoLinhaImpressao()
            {
                Fonte = formatacaoRegular.Fonte,
                Estilo = FontStyle.Bold
            };

            // Separate 7 pt font for item rows; at the same size, item rows use the same character
            // width as the layout math.
            var fntItems = new Font("Courier New", 7);
            formatacaoItens = new FormatacaoLinhaImpressao()
            {
                Fonte = new Font(fntItems, FontStyle.Regular),
                Estilo = FontStyle.Regular
            };

            // 16 pt face, bold applied in the Font itself and in Estilo.
            var fntGrande = new Font("Courier New", 16);
            formatacaoGrandeNegrito = new FormatacaoLinhaImpressao()
            {
                Fonte = new Font(fntGrande, FontStyle.Bold),
                Estilo = FontStyle.Bold
            };
        }

        /// <summary>
        /// Appends the issuer block: optional logo, trade name in bold, legal name, the address
        /// wrapped to the line width, "CEP - city - UF", the tax IDs and an optional phone. A null
        /// document is replaced by an empty ReqNotaFiscal before any field is read.
        /// </summary>
        private void DefinirCabecalho(ReqNotaFiscal mDocumento, Image Logo = null)
        {
            // Local alias so the rest of the method reads one variable whether or not the caller
            // passed a document.
            var objDocment = new ReqNotaFiscal();
            if (mDocumento != null)
            {
                objDocment = mDocumento;
            }

            // No logo means no image line; the text lines start at the top of the body.
            if (Logo != null)
            {
                // Narrow rolls (under 50 columns) get the logo with Esquerda alignment, wider ones
                // with Direita.
                if (QtdCaractereLinhaSeparadora < 50)
                {
                    document.Add(new LinhaImpressao
                    {
                        Imagem = Logo,
                        Formatacao = formatacaoRegular,
                        Alinhamento = TipoAlinhamento.Esquerda
                    });
                }
                else
                {
                    document.Add(new LinhaImpressao
                    {
                        Imagem = Logo,
                        Formatacao = formatacaoRegular,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                }
            }

            // Joins "Logradouro, Numero, [Complemento, ]Bairro" and wraps it to the width. The
            // complement and its comma are left out when empty. Example: "Rua A", "10", no
            // complement, "Centro" gives "Rua A, 10, Centro", one line at width 48.
            var Endereco = Tools.DividirString(objDocment.emitente.Logradouro + ", " + objDocment.emitente.Numero + ", " + (string.IsNullOrEmpty(objDocment.emitente.Complemento) ? "" : objDocment.emitente.Complemento + ", ") + objDocment.emitente.Bairro, QtdCaractereLinhaSeparadora);

            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.NomeFantasia,
                Formatacao = formatacaoNegrito,
                Alinhamento = TipoAlinhamento.Direita
            });

            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.RazaoSocial,
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            foreach (var item in Endereco)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = item,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }

            // Enum.GetName turns the numeric UF into the enumCodigoUFs member name; for an
            // undefined value it returns null, which concatenates as an empty string.
            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.CEP + " - " + objDocment.emitente.Cidade + " - " + Enum.GetName(typeof(enumCodigoUFs), objDocment.emitente.UF),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            // Prefixed pieces of the ID line. The IE piece carries its own leading space, and the
            // IM piece stays null when there is no municipal registration.
            var cpf = "CNPJ: " + objDocment.emitente.CPF_CNPJ;
            var ie = " IE: " + objDocment.emitente.InscricaoEstadual;
            string im = null;
            // A null im adds nothing when concatenated, so the IM part vanishes from the output
            // without a further branch.
            if (!string.IsNullOrEmpty(objDocment.emitente.InscricaoMunicipal))
            {
                im = "IM: " + objDocment.emitente.InscricaoMunicipal;
            }

            // Above 50 columns, CNPJ, IE and IM share one line. Exactly 50 or less splits CNPJ
            // onto its own line and IE+IM onto the next.
            if (QtdCaractereLinhaSeparadora > 50)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = cpf + ie + " " + im,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            else
            {
                // Narrow layout: two lines so the three IDs are not wrapped mid-value.
                document.Add(new LinhaImpressao
                {
                    Texto = cpf,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });

                document.Add(new LinhaImpressao
                {
                    Texto = ie + im,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }


            // The phone line is added only when a phone is set; a null or empty value skips it.
            if (!string.IsNullOrEmpty(objDocment.emitente.Telefone))
            {
                document.Add(new LinhaImpressao
                {
                    Texto = "Telefone: " + objDocment.emitente.Telefone,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }

        }

        /// <summary>
        /// Issuer block for the cancellation layout. Like DefinirCabecalho it swaps a null document
        /// for an empty one, but its lines are fixed: street, "Complemento, Bairro" and "city -
        /// UF", none wrapped to the width, no CEP or phone, and the logo is always Direita when
        /// given.
        /// </summary>
        private void DefinirCabecalhoCancelamento(ReqNotaFiscal mDocumento, Image Logo = null)
        {
            var objDocment = new ReqNotaFiscal();
            if (mDocumento != null)
            {
                objDocment = mDocumento;
            }

            // The logo alignment does not depend on the line width here.
            if (Logo != null)
            {
                document.Add(new LinhaImpressao
                {
                    Imagem = Logo,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }

            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.NomeFantasia,
                Formatacao = formatacaoNegrito,
                Alinhamento = TipoAlinhamento.Direita
            });

            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.RazaoSocial,
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            // Street alone, without number, and not passed through DividirString, so a long street
            // stays on one line and the printer library receives it at full length.
            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.Logradouro,
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            // Joins complement and district with ", " without checking whether the complement is
            // empty.
            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.Complemento + ", " + objDocment.emitente.Bairro,
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            document.Add(new LinhaImpressao
            {
                Texto = objDocment.emitente.Cidade + " - " + Enum.GetName(typeof(enumCodigoUFs), objDocment.emitente.UF),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            // Same ID pieces as in DefinirCabecalho, except im carries its own leading space here,
            // so the wide form concatenates without an extra " ".
            var cpf = "CNPJ: " + objDocment.emitente.CPF_CNPJ;
            var ie = " IE: " + objDocment.emitente.InscricaoEstadual;
            string im = null;
            if (!string.IsNullOrEmpty(objDocment.emitente.InscricaoMunicipal))
            {
                im = " IM: " + objDocment.emitente.InscricaoMunicipal;
            }

            // Same 50-column rule: above 50 one ID line, otherwise CNPJ and IE+IM on separate
            // lines.
            if (QtdCaractereLinhaSeparadora > 50)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = cpf + ie + im,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            else
            {
                document.Add(new LinhaImpressao
                {
                    Texto = cpf,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });

                document.Add(new LinhaImpressao
                {
                    Texto = ie + im,
                    Formatacao = formatacaoRegular,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
        }

        /// <summary>
        /// Separator of dashes exactly one line wide; width 48 gives 48 '-' characters. No
        /// alignment is set, so the library default applies.
        /// </summary>
        private void InserirSeparador()
        {
            document.Add(new LinhaImpressao
            {
                Texto = new string('-', QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoRegular,
            });
        }

        /// <summary>
        /// Appends a line holding a single space in regular format, used to add vertical gaps.
        /// </summary>
        private void InserirLinhaEmBranco()
        {
            document.Add(new LinhaImpressao
            {
                Texto = " ",
                Formatacao = formatacaoRegular
            });
        }

        /// <summary>
        /// Builds a row with left text and right text so that the right text ends at column
        /// QtdEspacamentoLimite. The left text is padded with spaces up to (limit − right length).
        /// Neither part is cut, so long inputs give a row longer than the limit.
        /// </summary>
        private string Definir2ColunasEsquerdaDireita(string ColunaEsquerda, string ColunaDireita, int QtdEspacamentoLimite)
        {
            // Columns left for the left text once the right text is placed. Example: limit 48 and
            // right "12,50" (5 chars) give 43.
            int qtdEspacamento = QtdEspacamentoLimite - ColunaDireita.Length;
            // PadRight only pads, never truncates. With 43 free columns, "Troco" becomes "Troco"
            // plus 38 spaces, and adding "12,50" makes exactly 48. If the right text fills or
            // exceeds the limit, the left text is kept unpadded.
            string esquerda = qtdEspacamento <= 0 ? ColunaEsquerda : ColunaEsquerda.PadRight(qtdEspacamento);
            return (esquerda + ColunaDireita);
        }

        /// <summary>
        /// Prints the reduced receipt: builds it with GerarImpressaoDanfeReduzida using the same
        /// arguments, then hands the body and header lists to the printer in one call.
        /// </summary>
        public void ImprimirDanfe(ReqNotaFiscal mDocumento, RetEventos mRetornoEnvio, int mTipoAmbiente, List<string> mListaTextoObservacao = null, Image Logo = null, bool ContingenciaViaCliente = true, List<string> mListaTextoViasCartaoCredito = null)
        {
            DadosImpressao dados = GerarImpressaoDanfeReduzida(mDocumento, mRetornoEnvio, mTipoAmbiente, mListaTextoObservacao, Logo, ContingenciaViaCliente, mListaTextoViasCartaoCredito);

            // Passes the instance's own lists (not copies) straight to the printer, so they must
            // not be changed until Imprimir returns.
            printer.Imprimir(dados.dadosGerais, dados.dadosCabecalho, false);
        }

        /// <summary>
        /// Full-layout generator, marked Obsolete. It differs from the reduced one in keeping the
        /// consumer block, number, dates and protocol as separate body lines and in repeating the
        /// contingency banner near the bottom. It uses the same width rules and returns the shared
        /// instance lists.
        /// </summary>
        [Obsolete("Nao está sendo utilizado")]
        public DadosImpressao GerarImpressaoDanfe(ReqNotaFiscal mDocumento, RetEventos mRetornoEnvio, int mTipoAmbiente, List<string> mListaTextoObservacao = null, Image Logo = null, bool ContingenciaViaCliente = true, List<string> mListaTextoViasCartaoCredito = null)
        {
            // objDocment is the caller's object when one is passed, so any assignment to it below
            // changes the caller's document.
            var objDocment = new ReqNotaFiscal();
            if (mDocumento != null)
            {
                objDocment = mDocumento;
            }
            // Both lists are cleared before building. A DadosImpressao returned by an earlier call
            // holds the same lists, so its contents are emptied here too.
            documentCabecalho.Clear();
            document.Clear();


            // Environment code 2 is treated as homologation throughout: here, in the closing
            // warning and in the casts to enumTipoAmbientes for the URL and QR code.
            if (mTipoAmbiente == 2)
            {
                // Overwrites the first item's description on the caller's object, so the warning
                // text prints in the item table instead of the product name and stays on the
                // document after this call.
                objDocment.ProdutosOuServicos.FirstOrDefault().DescricaoProdutoOuServico = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
            }


            DefinirCabecalho(objDocment, Logo);
            InserirSeparador();
            document.Add(new LinhaImpressao
            {
                Texto = "DOCUMENTO AUXILIAR DA NOTA FISCAL DE",
                Formatacao = formatacaoNegrito,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = "CONSUMIDOR ELETRÔNICA",
                Formatacao = formatacaoNegrito,
                Alinhamento = TipoAlinhamento.Direita
            });
            InserirSeparador();
            // In contingency the banner is printed right under the title, and GerarImpressaoDanfe
            // prints it again after the fiscal information.
            if (mRetornoEnvio.Contingencia)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = "EMITIDA EM CONTINGÊNCIA",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });

                document.Add(new LinhaImpressao
                {
                    Texto = "Pendente de autorização",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });

                InserirSeparador();
            }

            // Chooses the header set with an ST column when at least one item has a tax situation
            // to print; otherwise the set without ST.
            if (objDocment.ProdutosOuServicos.Any(s => !string.IsNullOrEmpty(s.SituacaoTributariaNaImpressaoNFCe) && true))
            {
                // Widths are tested from the widest down, and each header's length equals its
                // threshold. Example: the ≥57 header "COD | REF | DESCRICAO | QTD | UN | VL UNI |
                // ST | VL TOTAL" is 57 characters, and each wider tier adds one space on each side
                // of DESCRICAO.
                if (QtdCaractereLinhaSeparadora >= 65)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |     DESCRICAO     | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 63)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |    DESCRICAO    | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 61)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |   DESCRICAO   | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 59)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO  | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 57)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 55)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO |QTD |UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 53)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO |QTD |UN |VL UNI |ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora <= 40)
                {
                    // 40 columns or fewer: the header is split over two lines, with the
                    // code/reference/description labels on the first and the numeric columns on
                    // the second.
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO",
                        Formatacao = formatacaoRegular,
                    });
                    document.Add(new LinhaImpressao
                    {
                        Texto = "QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else
                {
                    // Widths 41 to 52 fall here: the 49-character compact header with the spaces
                    // inside the pipes removed.
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD|REF |DESCRICAO |QTD |UN |VL UNI |ST |VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
            }
            else
            {
                // Without ST the headers are one character shorter than their threshold (64 at
                // ≥65, 54 at ≥55), and there is no separate 53-column tier.
                if (QtdCaractereLinhaSeparadora >= 65)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |       DESCRICAO       | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 63)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |      DESCRICAO      | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 61)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |     DESCRICAO     | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 59)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |    DESCRICAO    | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 57)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |   DESCRICAO   | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 55)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO  | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora <= 40)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO",
                        Formatacao = formatacaoRegular
                    });
                    document.Add(new LinhaImpressao
                    {
                        Texto = "QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else
                {
                    // Widths 41 to 54 get this 52-character header.
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
            }

            // Closes the header; the item rows follow.
            InserirSeparador();
            int num = 1;
            // Each item prints, in order: wrapped code/ref/description, optional wrapped extra
            // info, the quantity×price row, then optional discount, surcharge and
            // VALIDADE-promotion rows.
            foreach (var iten in objDocment.ProdutosOuServicos)
            {
                // Code, optional reference and description joined by single spaces and wrapped to
                // the width; an empty reference adds nothing, not a double space.
                var Descricao = Tools.DividirString(
                iten.CodigoProdutoOuServico + " " +
                    (string.IsNullOrEmpty(iten.CodigoReferenciaImpressao) ? "" : iten.CodigoReferenciaImpressao + " ") +
                    iten.DescricaoProdutoOuServico, QtdCaractereLinhaSeparadora);

                foreach (var item in Descricao)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = item,
                        Formatacao = formatacaoItens
                    });
                }

                // Texto adicional
                if (!string.IsNullOrEmpty(iten.InformacoesAdicionais))
                {
                    // Free item text is wrapped to the width, each piece on its own item line.
                    var InfoAdicionais = Tools.DividirString(iten.InformacoesAdicionais, QtdCaractereLinhaSeparadora);
                    foreach (var item in InfoAdicionais)
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = item,
                            Formatacao = formatacaoItens
                        });
                    }
                }

                // Empty left column, so the row is the right text pushed to the right edge.
                // Example: quantity 2, "UN", unit 3.5, no ST, total 7 gives "2 UN X 3.500" + 5
                // spaces + "7.00" (21 chars), padded by 27 spaces at width 48. N3/N2 use the
                // current culture's separators.
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("", iten.QuantidadeComercial.ToString() + " "
                        + iten.UnidadeComercial + " X "
                        + iten.ValorUnitarioComercial.ToString("N3") + "   " +
                        (string.IsNullOrEmpty(iten.SituacaoTributariaNaImpressaoNFCe) ? null : " " + iten.SituacaoTributariaNaImpressaoNFCe + " ")
                        + "  "
                        + iten.ValorTotalBruto.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoItens
                });

                // Informar o valor total de desconto na impressão
                if (iten.ValorDesconto > 0 && iten.InformarDescontoNaImpressao)
                {
                    // The "Desconto sobre item" row is skipped when the item also carries a
                    // promotional discount. It prints ValorDescontoImpressao negated, not
                    // ValorDesconto.
                    if (iten.ValorDescontoPromocao == 0)
                    {
                        // Convert.ToDecimal turns the value into decimal before the "N2" format;
                        // the minus sign is added as text.
                        document.Add(new LinhaImpressao
                        {
                            Texto = Definir2ColunasEsquerdaDireita("Desconto sobre item", "-" + Convert.ToDecimal(iten.ValorDescontoImpressao).ToString("N2"), QtdCaractereLinhaSeparadora),
                            Formatacao = formatacaoItens
                        });
                    }
                }

                // Surcharge row: needs both a positive ValorOutrasDespesas and the item's
                // InformarAcrescimoNaImpressao flag.
                if (iten.ValorOutrasDespesas > 0 && iten.InformarAcrescimoNaImpressao)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Acréscimo sobre item", "+" + Convert.ToDecimal(iten.ValorOutrasDespesas).ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoItens
                    });
                }

                // Informar o desconto como promoção na impressão
                if (iten.ValorDescontoPromocao > 0 && iten.TipoPromocao == "VALIDADE")
                {
                    // Promotions of type "VALIDADE" are reported inline under their item. Every
                    // other promotion type is summed per product code after the loop.
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Preço promocional, você economizou:", Convert.ToDecimal(iten.ValorDescontoPromocao).ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoItens
                    });
                }

                num++;
            }

            //Agrupar todos os descontos de promoção por item
            var groupItens = objDocment.ProdutosOuServicos.Where(o => o.ValorDescontoPromocao > 0 && o.TipoPromocao != "VALIDADE").GroupBy(o => new { o.CodigoProdutoOuServico }).Select(g => new
            {
                CodigoItem = g.Key.CodigoProdutoOuServico,
                Valor = g.Sum(x => x.ValorDescontoPromocao)
            });
            // Non-VALIDADE promotional discounts are grouped by product code and summed. Example:
            // two rows of code 10 with 1.00 and 0.50 give one line "...Cód. 10: 1,50"; codes
            // appear in the order they first occur.
            foreach (var item in groupItens)
            {
                // At 36 columns or fewer the shorter "promo." label is used; the line is not
                // wrapped either way.
                if (QtdCaractereLinhaSeparadora <= 36)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "Desconto promo. no item Cód. " + item.CodigoItem + ": " + Convert.ToDecimal(item.Valor).ToString("N2"),
                        Formatacao = formatacaoRegular
                    });
                }
                else
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "Desconto promocional no item Cód. " + item.CodigoItem + ": " + Convert.ToDecimal(item.Valor).ToString("N2"),
                        Formatacao = formatacaoRegular
                    });
                }
            }

            InserirSeparador();

            // Counts item rows in ProdutosOuServicos, not summed quantities: two rows of quantity
            // 3 give 2.
            document.Add(new LinhaImpressao
            {
                Texto = Definir2ColunasEsquerdaDireita("Qtde. Total de Itens", objDocment.ProdutosOuServicos.Count.ToString(), QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoRegular
            });

            // TotaisCalcularAutomaticamente picks which totals object feeds every amount below:
            // TotalCalculado when set, Total otherwise. The change calculation uses the same flag.
            if (objDocment.TotaisCalcularAutomaticamente)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Valor Total R$", objDocment.TotalCalculado.ICMSTotal.ValorProdutos.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoRegular
                });

                // Apresentar a linha Desconto R$ se 
                // - ValorDesconto for maior que 0 
                // - ExibirDescontoNaImpressaoNFCe for TRUE
                if (objDocment.TotalCalculado.ICMSTotal.ValorDesconto > 0 && objDocment.ExibirDescontoNaImpressaoNFCe)
                {
                    // The discount row needs a positive discount and the document-level
                    // ExibirDescontoNaImpressaoNFCe flag.
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Desconto R$", objDocment.TotalCalculado.ICMSTotal.ValorDesconto.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                // Apresentar a linha Acréscimo R$ se ValorOutrasDespesas for maior que 0, "Acréscimo R$" é o padrão caso o DescricaoAcrescimoImpressaoNFCe não tenha informação
                if (objDocment.TotalCalculado.ICMSTotal.ValorOutrasDespesas > 0)
                {
                    // A custom surcharge label replaces "Acrescimos R$" when set; in this branch
                    // its accents are removed, while the Total branch prints it as given.
                    var text = string.IsNullOrEmpty(objDocment.DescricaoAcrescimoImpressaoNFCe) ? "Acrescimos R$" : objDocment.DescricaoAcrescimoImpressaoNFCe.RemoverAcentos();
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita(text, objDocment.TotalCalculado.ICMSTotal.ValorOutrasDespesas.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Valor a Pagar R$", objDocment.TotalCalculado.ICMSTotal.ValorTotalNFe.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoNegrito
                });
            }
            else
            {
                // Apresentar valor sem descontos
                if (objDocment.Total.ICMSTotal.ValorProdutosImpressaoNFCe > 0)
                {
                    // In the manual-totals branch a positive ValorProdutosImpressaoNFCe overrides
                    // ValorProdutos as the printed gross value; zero or less falls back to
                    // ValorProdutos.
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Valor Total R$", objDocment.Total.ICMSTotal.ValorProdutosImpressaoNFCe.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }
                else
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Valor Total R$", objDocment.Total.ICMSTotal.ValorProdutos.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                // Apresentar a linha Desconto R$ se 
                // - ValorDesconto for maior que 0 
                // - ExibirDescontoNaImpressaoNFCe for TRUE
                if (objDocment.Total.ICMSTotal.ValorDesconto > 0 && objDocment.ExibirDescontoNaImpressaoNFCe)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Desconto R$", objDocment.Total.ICMSTotal.ValorDesconto.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                // Apresentar a linha Acréscimo R$ se ValorOutrasDespesas for maior que 0, "Acréscimo R$" é o padrão caso o DescricaoAcrescimoImpressaoNFCe não tenha informação
                if (objDocment.Total.ICMSTotal.ValorOutrasDespesas > 0)
                {
                    // Custom label used as given, accents included.
                    var text = string.IsNullOrEmpty(objDocment.DescricaoAcrescimoImpressaoNFCe) ? "Acrescimos R$" : objDocment.DescricaoAcrescimoImpressaoNFCe;
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita(text, objDocment.Total.ICMSTotal.ValorOutrasDespesas.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Valor a Pagar R$", objDocment.Total.ICMSTotal.ValorTotalNFe.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoNegrito
                });
            }

            // Heading row of the payment table, built with the same two-column padding as the rows
            // below so the amounts line up.
            document.Add(new LinhaImpressao
            {
                Texto = Definir2ColunasEsquerdaDireita("FORMA DE PAGAMENTO", "VALOR PAGO R$", QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoRegular
            });

            // One row per payment. Label: FormaPagamentoParaImpressaoNFCe without accents when
            // set, else the enum's DescricaoNF(). Amount: ValorPagamentoParaImpressaoNFCe when
            // positive, else ValorPagamento.
            objDocment.FormaPagamento.ForEach(e =>
            {
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita(string.IsNullOrEmpty(e.FormaPagamentoParaImpressaoNFCe) ? e.FormaPagamento.DescricaoNF() :
                    e.FormaPagamentoParaImpressaoNFCe.RemoverAcentos(), (e.ValorPagamentoParaImpressaoNFCe > 0) ?
                    e.ValorPagamentoParaImpressaoNFCe.ToString("N2") : e.ValorPagamento.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoRegular
                });
            });

            // Both payment sums are rounded to cents away from zero before comparing. The
            // print-value sum adds every entry's print value, including zeros, and does not reuse
            // the per-row fallback above.
            decimal DocSomaValorFormasPagamentoParaImpressao = Math.Round(objDocment.FormaPagamento.Sum(s => s.ValorPagamentoParaImpressaoNFCe), 2, MidpointRounding.AwayFromZero);
            decimal DocSomaValorFormasPagamentoOriginal = Math.Round(objDocment.FormaPagamento.Sum(s => s.ValorPagamento), 2, MidpointRounding.AwayFromZero);

            // The larger of the two sums is treated as the amount handed over.
            decimal vlrMaiorSomaFormasPagto = DocSomaValorFormasPagamentoParaImpressao > DocSomaValorFormasPagamentoOriginal ? DocSomaValorFormasPagamentoParaImpressao : DocSomaValorFormasPagamentoOriginal;
            // Note total rounded the same way, taken from the same totals object as the printed
            // "Valor a Pagar".
            decimal vlrMultiplicador = objDocment.TotaisCalcularAutomaticamente ?
                Math.Round(objDocment.TotalCalculado.ICMSTotal.ValorTotalNFe, 2, MidpointRounding.AwayFromZero) :
                Math.Round(objDocment.Total.ICMSTotal.ValorTotalNFe, 2, MidpointRounding.AwayFromZero);
            decimal TrocoCalculado = 0;
            // Change is printed only when the larger sum exceeds the total. Example: payments
            // 50.00 against a total of 45.30 give "Troco 4,70"; an exact or short payment prints
            // no change row.
            if (vlrMaiorSomaFormasPagto > vlrMultiplicador)
            {
                TrocoCalculado = vlrMaiorSomaFormasPagto - vlrMultiplicador;
            }

            if (TrocoCalculado > 0)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Troco", TrocoCalculado.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoRegular
                });
            }

            InserirSeparador();

            // Consultation URL looked up for the issuer's UF, the environment and the QR-code
            // layout version, then wrapped so a long URL spans several bold lines.
            string url = NFeManager.Integracao.Controllers.Util.CapturarURLSefaz(objDocment.emitente.UF, (enumTipoAmbientes)mTipoAmbiente, enumURLSefazTipo.Consulta, objDocment.VersaoImpressaoQrCodeNFCe);

            document.Add(new LinhaImpressao
            {
                Texto = "Consulte pela Chave de Acesso em ",
                Formatacao = formatacaoNegrito
            });
            var Url = Tools.DividirString(url, QtdCaractereLinhaSeparadora);
            Url.ForEach(e =>
            {
                document.Add(new LinhaImpressao
                {
                    Texto = e,
                    Formatacao = formatacaoNegrito
                });
            });
            // Copies the key, then spaces it into groups of four. The loop inserts at 4, 9, … 54.
            // For a 44-digit key this gives 11 groups of four and a trailing space, 55 characters.
            // A key shorter than 44 makes an Insert index exceed the length and throw
            // ArgumentOutOfRangeException.
            var ChaveAcesso = mRetornoEnvio.ChaveAcesso;
            // Each insert shifts later positions by one, which is why the step is 5 (4 digits + 1
            // space) rather than 4.
            for (int i = 4; i < 55; i += 5)
            {
                ChaveAcesso = ChaveAcesso.Insert(i, " ");
            }
            // More than 54 columns fit the 55-character grouped key on one line; otherwise it is
            // split in two.
            if (QtdCaractereLinhaSeparadora > 54)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = ChaveAcesso,
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            else
            {
                // First 29 characters are six groups of four with the five spaces between them.
                document.Add(new LinhaImpressao
                {
                    Texto = ChaveAcesso.Substring(0, 29),
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
                // Starts at 30 to skip the space at index 29; the rest is the last five groups
                // plus the trailing space.
                document.Add(new LinhaImpressao
                {
                    Texto = ChaveAcesso.Substring(30, ChaveAcesso.Length - 30),
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }

            InserirLinhaEmBranco();
            // Contingency receipts name their copy (customer or establishment) after the issue
            // date. For normal receipts this is null, leaving just a trailing space on the date
            // line.
            string ContingenciaEmitidaEm = mRetornoEnvio.Contingencia ? (ContingenciaViaCliente ? "Via Cliente" : "Via Estabelecimento") : null;
            // Number padded to nine digits and series to three: number 123, series 1 print as
            // "000000123" and "001".
            document.Add(new LinhaImpressao
            {
                Texto = "NFC-e nº: " + objDocment.NumeroNF.ToString("000000000") + " Série: " + objDocment.Serie.ToString("000"),
                Formatacao = formatacaoNegrito
            });
            document.Add(new LinhaImpressao
            {
                Texto = objDocment.DataEmissao + " " + ContingenciaEmitidaEm,
                Formatacao = formatacaoNegrito
            });
            // Protocol and authorization time exist only for authorized receipts, so they are
            // skipped in contingency.
            if (!mRetornoEnvio.Contingencia)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = "Protocolo de Autorização: " + mRetornoEnvio.ProtocoloRetorno,
                    Formatacao = formatacaoNegrito
                });
                document.Add(new LinhaImpressao
                {
                    Texto = "Data de Autorização: " + mRetornoEnvio.DataHoraRetornoSucesso,
                    Formatacao = formatacaoNegrito
                });
            }

            InserirLinhaEmBranco();
            InserirSeparador();
            // With a recipient: name (wrapped), ID line, then a delivery or recipient address.
            // Without one: the unidentified-consumer line.
            if (objDocment.destinatario != null)
            {
                // The ID kind is chosen by length alone: 11 characters is a CPF, 14 a CNPJ,
                // anything else a foreign ID.
                var tipo = objDocment.destinatario.CPF_CNPJ_IDEstrangeiro.Length == 11 ? "CONSUMIDOR CPF: " : (objDocment.destinatario.CPF_CNPJ_IDEstrangeiro.Length == 14 ? "CONSUMIDOR CNPJ: " : "CONSUMIDOR ID Estrangeiro: ");
                // The empty-string prefix does not change the text; the name line is wrapped like
                // other long fields.
                var DescricaoNomeRazaoSocial = Tools.DividirString("" + "Nome: " + objDocment.destinatario.Nome_RazaoSocial, QtdCaractereLinhaSeparadora);
                DescricaoNomeRazaoSocial.ForEach(e =>
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = e,
                        Formatacao = formatacaoRegular
                    });
                });
                document.Add(new LinhaImpressao
                {
                    Texto = tipo + objDocment.destinatario.CPF_CNPJ_IDEstrangeiro,
                    Formatacao = formatacaoRegular
                });
                // A delivery place takes precedence over the recipient's own address. City, UF and
                // CEP still come from the recipient.
                if (objDocment.localEntrega != null)
                {
                    // Delivery street, number and district joined and wrapped; the complement goes
                    // on its own line after the city line.
                    var DescricaoEnderecoEntrega = Tools.DividirString("End.: " + objDocment.localEntrega.Logradouro + ", " + objDocment.localEntrega.Numero + ", " + objDocment.localEntrega.Bairro, QtdCaractereLinhaSeparadora);
                    DescricaoEnderecoEntrega.ForEach(e =>
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = e,
                            Formatacao = formatacaoRegular
                        });
                    });
                    // UF is printed with its ToString(), not looked up with Enum.GetName as in the
                    // issuer header.
                    document.Add(new LinhaImpressao
                    {
                        Texto = "Cidade: " + objDocment.destinatario.Cidade + " UF: " + objDocment.destinatario.UF.ToString() + " CEP: " + objDocment.destinatario.CEP,
                        Formatacao = formatacaoRegular
                    });

                    if (!string.IsNullOrEmpty(objDocment.localEntrega.Complemento))
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = "Compl.: " + objDocment.localEntrega.Complemento,
                            Formatacao = formatacaoRegular
                        });
                    }
                }
                else if (!string.IsNullOrEmpty(objDocment.destinatario.Logradouro))
                {
                    // Recipient address is printed only when a street is set; a recipient without
                    // a street gets just name and ID.
                    var EnderecoDestaca = "End.: " + objDocment.destinatario.Logradouro + ", " + objDocment.destinatario.Numero + ", " + objDocment.destinatario.Bairro;
                    var DescricaoEnderecoDestaca = Tools.DividirString(EnderecoDestaca, QtdCaractereLinhaSeparadora);

                    var CidadeEnt = "Cidade: " + objDocment.destinatario.Cidade;
                    string UF = " UF: " + objDocment.destinatario.UF.ToString();
                    // CEP part is null when empty, so "Cidade: X UF: Y" ends without a CEP label.
                    string CEP = string.IsNullOrEmpty(objDocment.destinatario.CEP) ? null : " CEP: " + objDocment.destinatario.CEP;

                    DescricaoEnderecoDestaca.ForEach(e =>
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = e,
                            Formatacao = formatacaoRegular
                        });
                    });

                    document.Add(new LinhaImpressao
                    {
                        Texto = CidadeEnt + UF + CEP,
                        Formatacao = formatacaoRegular
                    });

                    if (!string.IsNullOrEmpty(objDocment.destinatario.Complemento))
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = "Compl.: " + objDocment.destinatario.Complemento,
                            Formatacao = formatacaoRegular
                        });
                    }
                }
            }
            else
            {
                // No recipient object: a single fixed line stands in for name, ID and address.
                document.Add(new LinhaImpressao
                {
                    Texto = "CONSUMIDOR NÃO IDENTIFICADO",
                    Formatacao = formatacaoRegular
                });
            }

            #region Informações adicionais
            // Tax-authority note gets its own separator and is wrapped to the width; skipped when
            // empty.
            if (!string.IsNullOrEmpty(objDocment.InformacaoAdicionalInteresseFisco))
            {
                InserirSeparador();
                var infFisco = Tools.DividirString(objDocment.InformacaoAdicionalInteresseFisco, QtdCaractereLinhaSeparadora);
                foreach (var item in infFisco)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = item,
                        Formatacao = formatacaoRegular
                    });
                }
            }
            #endregion

            // In contingency the banner printed at the top is repeated here, framed by separators.
            if (mRetornoEnvio.Contingencia)
            {
                InserirSeparador();
                document.Add(new LinhaImpressao
                {
                    Texto = "EMITIDA EM CONTINGÊNCIA",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });

                document.Add(new LinhaImpressao
                {
                    Texto = "Pendente de autorização",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });

                InserirSeparador();
            }

            // Homologation warning: the first part is wrapped to the width, and "SEM VALOR FISCAL"
            // follows on its own line.
            if (mTipoAmbiente == 2)
            {
                var txtHomologacao = Tools.DividirString("NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - ", QtdCaractereLinhaSeparadora);
                foreach (var item in txtHomologacao)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = item,
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                }
                document.Add(new LinhaImpressao
                {
                    Texto = "SEM VALOR FISCAL",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
                InserirSeparador();
            }

            InserirLinhaEmBranco();

            // QR payload built from the document, environment, access key, digest value and QR
            // version. The contingency flag passed here comes from ContingenciaDataEntrada being
            // set, not from mRetornoEnvio.Contingencia.
            string conteudoQRCode = NFeManager.Integracao.Controllers.Util.CapturarConteudoQRCodeSefaz(
                objDocment, (enumTipoAmbientes)mTipoAmbiente, mRetornoEnvio.ChaveAcesso, mRetornoEnvio.DigestValueRetorno, objDocment.VersaoImpressaoQrCodeNFCe, objDocment.ContingenciaDataEntrada != null);
            // Above 50 columns the QR line is bold and Direita; otherwise regular with the
            // library's default alignment.
            if (QtdCaractereLinhaSeparadora > 50)
            {
                document.Add(new LinhaImpressao
                {
                    QRCode = conteudoQRCode,
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            else
            {
                document.Add(new LinhaImpressao
                {
                    QRCode = conteudoQRCode,
                    Formatacao = formatacaoRegular
                });
            }

            InserirLinhaEmBranco();

            // Sum over nullable values skips nulls and gives 0 for an empty list, so .Value does
            // not throw. "C" formats the amount with the current culture's currency symbol. The
            // whole sentence is wrapped to the width.
            var TributoTotal = Tools.DividirString("Tributos Totais Incidentes (Lei Federal 12.741/2012): " + objDocment.ProdutosOuServicos.Sum(e => e.ValorTotalTributos).Value.ToString("C") + " Fonte: IBPT", QtdCaractereLinhaSeparadora);
            foreach (var linha in TributoTotal)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = linha,
                    Formatacao = formatacaoRegular
                });
            }
            InserirSeparador();

            #region Informação adicional do contribuinte
            // A non-empty list of contributor texts takes precedence over the single
            // InformacaoAdicionalInteresseContribuinte string; the string is used only when the
            // list is null or empty.
            if (objDocment.InformacaoAdicionalInteresseContribuinteLista != null
                && objDocment.InformacaoAdicionalInteresseContribuinteLista.Count > 0)
            {
                foreach (var item in objDocment.InformacaoAdicionalInteresseContribuinteLista)
                {
                    var linhas = Tools.DividirString(item, QtdCaractereLinhaSeparadora);
                    foreach (var linha in linhas)
                    {
                        // Any wrapped line that contains "CHAMADA" (case-sensitive) prints in the
                        // large bold font, so a piece split off the same text may land in regular
                        // size.
                        if (linha.Contains("CHAMADA"))
                        {
                            document.Add(new LinhaImpressao
                            {
                                Texto = linha,
                                Formatacao = formatacaoGrandeNegrito
                            });
                        }
                        else
                        {
                            document.Add(new LinhaImpressao
                            {
                                Texto = linha,
                                Formatacao = formatacaoRegular
                            });
                        }
                    }
                }
                InserirSeparador();
            }
            else if (!string.IsNullOrEmpty(objDocment.InformacaoAdicionalInteresseContribuinte))
            {
                // Single-string form of the contributor note, wrapped and styled with the same
                // "CHAMADA" rule.
                var linhas = Tools.DividirString(objDocment.InformacaoAdicionalInteresseContribuinte, QtdCaractereLinhaSeparadora);
                foreach (var linha in linhas)
                {
                    if (linha.Contains("CHAMADA"))
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = linha,
                            Formatacao = formatacaoGrandeNegrito
                        });
                    }
                    else
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = linha,
                            Formatacao = formatacaoRegular
                        });
                    }
                }
                InserirSeparador();
            }
            #endregion

            #region Observações  de trabalho de certificado
            // Caller-supplied observation lines are added as given, bold, without wrapping; a null
            // list skips them.
            if (mListaTextoObservacao != null)
            {
                mListaTextoObservacao.ForEach(e =>
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = e,
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                });
            }
            #endregion

            InserirLinhaEmBranco();

            #region Lista texto imprimir de cartão de crédito
            // Card-slip texts are appended as given, bold and not wrapped; a null list skips the
            // block.
            if (mListaTextoViasCartaoCredito != null)
            {
                mListaTextoViasCartaoCredito.ForEach(e =>
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = e,
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                });
            }
            #endregion

            InserirLinhaEmBranco();


            // The result is filled with the instance's own lists. The new lists are replaced at
            // once, so later changes to documentCabecalho or document show through this object.
            DadosImpressao impressao = new DadosImpressao();
            impressao.dadosCabecalho = new List<LinhaCabecalho>();
            // From here on dadosCabecalho is the same object as documentCabecalho.
            impressao.dadosCabecalho = documentCabecalho;
            impressao.dadosGerais = new List<LinhaImpressao>();
            // dadosGerais becomes the same list as document, so the next generator call clears it.
            impressao.dadosGerais = document;

            return impressao;
        }


        /// <summary>
        /// Compact receipt sent by ImprimirDanfe. Up to the access key it follows the full layout.
        /// It then packs consumer data, number, issue date, contingency copy and protocol into one
        /// text carried on the same line as the QR code. It omits the bottom contingency banner and
        /// uses 50 columns as the narrow/wide boundary.
        /// </summary>
        public DadosImpressao GerarImpressaoDanfeReduzida(ReqNotaFiscal mDocumento, RetEventos mRetornoEnvio, int mTipoAmbiente, List<string> mListaTextoObservacao = null, Image Logo = null, bool ContingenciaViaCliente = true, List<string> mListaTextoViasCartaoCredito = null)
        {
            var objDocment = new ReqNotaFiscal();
            if (mDocumento != null)
            {
                objDocment = mDocumento;
            }
            documentCabecalho.Clear();
            document.Clear();


            // Same homologation rule: the caller's first item gets the warning text as its
            // description.
            if (mTipoAmbiente == 2)
            {
                objDocment.ProdutosOuServicos.FirstOrDefault().DescricaoProdutoOuServico = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
            }




            // Issuer header first, then the title framed by separators, so the title always
            // follows the issuer lines.
            DefinirCabecalho(objDocment, Logo);
            InserirSeparador();
            document.Add(new LinhaImpressao
            {
                Texto = "DOCUMENTO AUXILIAR DA NOTA FISCAL DE",
                Formatacao = formatacaoNegrito,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = "CONSUMIDOR ELETRÔNICA",
                Formatacao = formatacaoNegrito,
                Alinhamento = TipoAlinhamento.Direita
            });
            InserirSeparador();
            if (mRetornoEnvio.Contingencia)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = "EMITIDA EM CONTINGÊNCIA",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });

                document.Add(new LinhaImpressao
                {
                    Texto = "Pendente de autorização",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });

                InserirSeparador();
            }

            // Header selection identical to the full layout: the ST set when any item has a tax
            // situation, each tier matched to its width.
            if (objDocment.ProdutosOuServicos.Any(s => !string.IsNullOrEmpty(s.SituacaoTributariaNaImpressaoNFCe) && true))
            {
                // Example: width 48 with ST falls through to the compact 49-character header;
                // width 48 without ST gets the 52-character header.
                if (QtdCaractereLinhaSeparadora >= 65)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |     DESCRICAO     | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 63)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |    DESCRICAO    | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 61)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |   DESCRICAO   | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 59)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO  | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 57)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO | QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 55)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO |QTD |UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 53)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO |QTD |UN |VL UNI |ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else if (QtdCaractereLinhaSeparadora <= 40)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO",
                        Formatacao = formatacaoRegular,
                    });
                    document.Add(new LinhaImpressao
                    {
                        Texto = "QTD | UN | VL UNI | ST | VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
                else
                {
                    // Widths 41 to 52 with ST.
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD|REF |DESCRICAO |QTD |UN |VL UNI |ST |VL TOTAL",
                        Formatacao = formatacaoRegular,
                    });
                }
            }
            else
            {
                // Without ST the tiers stop at 55; widths 41 to 54 use the final else.
                if (QtdCaractereLinhaSeparadora >= 65)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |       DESCRICAO       | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 63)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |      DESCRICAO      | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 61)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |     DESCRICAO     | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 59)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |    DESCRICAO    | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 57)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |   DESCRICAO   | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora >= 55)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO  | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else if (QtdCaractereLinhaSeparadora <= 40)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF |  DESCRICAO",
                        Formatacao = formatacaoRegular
                    });
                    document.Add(new LinhaImpressao
                    {
                        Texto = "QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
                else
                {
                    // 52-character header for widths 41 to 54.
                    document.Add(new LinhaImpressao
                    {
                        Texto = "COD | REF | DESCRICAO | QTD | UN | VL UNI | VL TOTAL",
                        Formatacao = formatacaoRegular
                    });
                }
            }

            InserirSeparador();
            int num = 1;
            foreach (var iten in objDocment.ProdutosOuServicos)
            {
                // Item rows are built as in the full layout: wrapped description, wrapped extra
                // info, then the right-aligned quantity row.
                var Descricao = Tools.DividirString(
                iten.CodigoProdutoOuServico + " " +
                    (string.IsNullOrEmpty(iten.CodigoReferenciaImpressao) ? "" : iten.CodigoReferenciaImpressao + " ") +
                    iten.DescricaoProdutoOuServico, QtdCaractereLinhaSeparadora);

                foreach (var item in Descricao)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = item,
                        Formatacao = formatacaoItens
                    });
                }

                // Texto adicional
                if (!string.IsNullOrEmpty(iten.InformacoesAdicionais))
                {
                    var InfoAdicionais = Tools.DividirString(iten.InformacoesAdicionais, QtdCaractereLinhaSeparadora);
                    foreach (var item in InfoAdicionais)
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = item,
                            Formatacao = formatacaoItens
                        });
                    }
                }

                // Right-aligned quantity×price row; the optional ST code sits between the unit
                // price and the total, padded by spaces.
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("", iten.QuantidadeComercial.ToString() + " "
                        + iten.UnidadeComercial + " X "
                        + iten.ValorUnitarioComercial.ToString("N3") + "   " +
                        (string.IsNullOrEmpty(iten.SituacaoTributariaNaImpressaoNFCe) ? null : " " + iten.SituacaoTributariaNaImpressaoNFCe + " ")
                        + "  "
                        + iten.ValorTotalBruto.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoItens
                });

                // Informar o valor total de desconto na impressão
                if (iten.ValorDesconto > 0 && iten.InformarDescontoNaImpressao)
                {
                    // Generic item discount is printed only when no promotional discount is set on
                    // that item.
                    if (iten.ValorDescontoPromocao == 0)
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = Definir2ColunasEsquerdaDireita("Desconto sobre item", "-" + Convert.ToDecimal(iten.ValorDescontoImpressao).ToString("N2"), QtdCaractereLinhaSeparadora),
                            Formatacao = formatacaoItens
                        });
                    }
                }

                if (iten.ValorOutrasDespesas > 0 && iten.InformarAcrescimoNaImpressao)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Acréscimo sobre item", "+" + Convert.ToDecimal(iten.ValorOutrasDespesas).ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoItens
                    });
                }

                // Informar o desconto como promoção na impressão
                if (iten.ValorDescontoPromocao > 0 && iten.TipoPromocao == "VALIDADE")
                {
                    // Goes through AdicionarLinha: the two-column row is wrapped to the width and
                    // each piece is centred. The label is shorter than in the full layout.
                    AdicionarLinha(Definir2ColunasEsquerdaDireita("Preço promo. , você economizou:", Convert.ToDecimal(iten.ValorDescontoPromocao).ToString("N2"), QtdCaractereLinhaSeparadora), formatacaoItens, TipoAlinhamento.Centralizado);
                }

                num++;
            }

            //Agrupar todos os descontos de promoção por item
            var groupItens = objDocment.ProdutosOuServicos.Where(o => o.ValorDescontoPromocao > 0 && o.TipoPromocao != "VALIDADE").GroupBy(o => new { o.CodigoProdutoOuServico }).Select(g => new
            {
                CodigoItem = g.Key.CodigoProdutoOuServico,
                Valor = g.Sum(x => x.ValorDescontoPromocao)
            });
            // Per-code promotion totals as in the full layout, but always with the short "promo."
            // label whatever the width.
            foreach (var item in groupItens)
            {
                // One line per product code, in order of first appearance, not wrapped.
                document.Add(new LinhaImpressao
                {
                    Texto = "Desconto promo. no item Cód. " + item.CodigoItem + ": " + Convert.ToDecimal(item.Valor).ToString("N2"),
                    Formatacao = formatacaoRegular
                });
            }

            InserirSeparador();

            document.Add(new LinhaImpressao
            {
                Texto = Definir2ColunasEsquerdaDireita("Qtde. Total de Itens", objDocment.ProdutosOuServicos.Count.ToString(), QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoRegular
            });

            // Totals use the same TotalCalculado/Total choice and the same discount and surcharge
            // rules as the full layout.
            if (objDocment.TotaisCalcularAutomaticamente)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Valor Total R$", objDocment.TotalCalculado.ICMSTotal.ValorProdutos.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoRegular
                });

                // Apresentar a linha Desconto R$ se 
                // - ValorDesconto for maior que 0 
                // - ExibirDescontoNaImpressaoNFCe for TRUE
                if (objDocment.TotalCalculado.ICMSTotal.ValorDesconto > 0 && objDocment.ExibirDescontoNaImpressaoNFCe)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Desconto R$", objDocment.TotalCalculado.ICMSTotal.ValorDesconto.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                // Apresentar a linha Acréscimo R$ se ValorOutrasDespesas for maior que 0, "Acréscimo R$" é o padrão caso o DescricaoAcrescimoImpressaoNFCe não tenha informação
                if (objDocment.TotalCalculado.ICMSTotal.ValorOutrasDespesas > 0)
                {
                    // Accent-free custom surcharge label in the calculated-totals branch.
                    var text = string.IsNullOrEmpty(objDocment.DescricaoAcrescimoImpressaoNFCe) ? "Acrescimos R$" : objDocment.DescricaoAcrescimoImpressaoNFCe.RemoverAcentos();
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita(text, objDocment.TotalCalculado.ICMSTotal.ValorOutrasDespesas.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Valor a Pagar R$", objDocment.TotalCalculado.ICMSTotal.ValorTotalNFe.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoNegrito
                });
            }
            else
            {
                // Apresentar valor sem descontos
                if (objDocment.Total.ICMSTotal.ValorProdutosImpressaoNFCe > 0)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Valor Total R$", objDocment.Total.ICMSTotal.ValorProdutosImpressaoNFCe.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }
                else
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Valor Total R$", objDocment.Total.ICMSTotal.ValorProdutos.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                // Apresentar a linha Desconto R$ se 
                // - ValorDesconto for maior que 0 
                // - ExibirDescontoNaImpressaoNFCe for TRUE
                if (objDocment.Total.ICMSTotal.ValorDesconto > 0 && objDocment.ExibirDescontoNaImpressaoNFCe)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita("Desconto R$", objDocment.Total.ICMSTotal.ValorDesconto.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                // Apresentar a linha Acréscimo R$ se ValorOutrasDespesas for maior que 0, "Acréscimo R$" é o padrão caso o DescricaoAcrescimoImpressaoNFCe não tenha informação
                if (objDocment.Total.ICMSTotal.ValorOutrasDespesas > 0)
                {
                    // Custom surcharge label printed unchanged in the manual-totals branch.
                    var text = string.IsNullOrEmpty(objDocment.DescricaoAcrescimoImpressaoNFCe) ? "Acrescimos R$" : objDocment.DescricaoAcrescimoImpressaoNFCe;
                    document.Add(new LinhaImpressao
                    {
                        Texto = Definir2ColunasEsquerdaDireita(text, objDocment.Total.ICMSTotal.ValorOutrasDespesas.ToString("N2"), QtdCaractereLinhaSeparadora),
                        Formatacao = formatacaoRegular
                    });
                }

                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Valor a Pagar R$", objDocment.Total.ICMSTotal.ValorTotalNFe.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoNegrito
                });
            }

            document.Add(new LinhaImpressao
            {
                Texto = Definir2ColunasEsquerdaDireita("FORMA DE PAGAMENTO", "VALOR PAGO R$", QtdCaractereLinhaSeparadora),
                Formatacao = formatacaoRegular
            });

            // Payment rows with the same label and amount fallbacks as the full layout.
            objDocment.FormaPagamento.ForEach(e =>
            {
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita(string.IsNullOrEmpty(e.FormaPagamentoParaImpressaoNFCe) ? e.FormaPagamento.DescricaoNF() :
                    e.FormaPagamentoParaImpressaoNFCe.RemoverAcentos(), (e.ValorPagamentoParaImpressaoNFCe > 0) ?
                    e.ValorPagamentoParaImpressaoNFCe.ToString("N2") : e.ValorPagamento.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoRegular
                });
            });

            // Change = larger rounded payment sum − rounded note total, printed only when
            // positive. Example: print sum 0 and original sum 30.00 against 27.90 gives 2.10.
            decimal DocSomaValorFormasPagamentoParaImpressao = Math.Round(objDocment.FormaPagamento.Sum(s => s.ValorPagamentoParaImpressaoNFCe), 2, MidpointRounding.AwayFromZero);
            decimal DocSomaValorFormasPagamentoOriginal = Math.Round(objDocment.FormaPagamento.Sum(s => s.ValorPagamento), 2, MidpointRounding.AwayFromZero);

            decimal vlrMaiorSomaFormasPagto = DocSomaValorFormasPagamentoParaImpressao > DocSomaValorFormasPagamentoOriginal ? DocSomaValorFormasPagamentoParaImpressao : DocSomaValorFormasPagamentoOriginal;
            decimal vlrMultiplicador = objDocment.TotaisCalcularAutomaticamente ?
                Math.Round(objDocment.TotalCalculado.ICMSTotal.ValorTotalNFe, 2, MidpointRounding.AwayFromZero) :
                Math.Round(objDocment.Total.ICMSTotal.ValorTotalNFe, 2, MidpointRounding.AwayFromZero);
            decimal TrocoCalculado = 0;
            // Equal or smaller payment sums leave TrocoCalculado at zero, and the check below then
            // skips the row.
            if (vlrMaiorSomaFormasPagto > vlrMultiplicador)
            {
                TrocoCalculado = vlrMaiorSomaFormasPagto - vlrMultiplicador;
            }

            if (TrocoCalculado > 0)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = Definir2ColunasEsquerdaDireita("Troco", TrocoCalculado.ToString("N2"), QtdCaractereLinhaSeparadora),
                    Formatacao = formatacaoRegular
                });
            }

            InserirSeparador();

            // Consultation URL for the issuer's UF and environment, wrapped over bold lines below
            // the heading.
            string url = NFeManager.Integracao.Controllers.Util.CapturarURLSefaz(objDocment.emitente.UF, (enumTipoAmbientes)mTipoAmbiente, enumURLSefazTipo.Consulta, objDocment.VersaoImpressaoQrCodeNFCe);

            document.Add(new LinhaImpressao
            {
                Texto = "Consulte pela Chave de Acesso em ",
                Formatacao = formatacaoNegrito
            });
            var Url = Tools.DividirString(url, QtdCaractereLinhaSeparadora);
            Url.ForEach(e =>
            {
                document.Add(new LinhaImpressao
                {
                    Texto = e,
                    Formatacao = formatacaoNegrito
                });
            });
            // Same grouping into fours as the full layout: a 44-digit key becomes 55 characters
            // including one trailing space.
            var ChaveAcesso = mRetornoEnvio.ChaveAcesso;
            for (int i = 4; i < 55; i += 5)
            {
                ChaveAcesso = ChaveAcesso.Insert(i, " ");
            }
            // The narrow test here is under 50 columns, so widths 50 to 54 get the 55-character
            // key on a single line.
            if (QtdCaractereLinhaSeparadora < 50)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = ChaveAcesso.Substring(0, 29),
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
                // Second half starts after the space at index 29, as in the full layout.
                document.Add(new LinhaImpressao
                {
                    Texto = ChaveAcesso.Substring(30, ChaveAcesso.Length - 30),
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            else
            {
                document.Add(new LinhaImpressao
                {
                    Texto = ChaveAcesso,
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            // Separator after the key; the homologation block and another separator follow.
            InserirSeparador();

            // Homologation warning: split by hand into two short lines under 50 columns, one long
            // line otherwise, then "SEM VALOR FISCAL".
            if (mTipoAmbiente == 2)
            {
                // The fixed split keeps each piece under 24 characters, so narrow rolls do not
                // wrap it mid-word.
                if (QtdCaractereLinhaSeparadora < 50)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "NOTA FISCAL EMITIDA EM ",
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                    document.Add(new LinhaImpressao
                    {
                        Texto = "AMBIENTE DE HOMOLOGACAO",
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                }
                else
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - ",
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                }
                document.Add(new LinhaImpressao
                {
                    Texto = "SEM VALOR FISCAL",
                    Formatacao = formatacaoNegrito,
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            // Runs whatever the environment, so without homologation two separators follow the
            // access key back to back.
            InserirSeparador();

            // Collects consumer, number, date and authorization data as one multi-line string.
            // AppendLine adds Environment.NewLine after each piece, and the whole text becomes the
            // Texto of the QR-code line.
            var consumidorStringBuilder = new StringBuilder();

            if (objDocment.destinatario != null)
            {
                // Under 50 columns the name is wrapped into several lines; wider rolls keep it on
                // one line.
                if (QtdCaractereLinhaSeparadora < 50)
                {
                    foreach (var item in Tools.DividirString("Nome: " + objDocment.destinatario.Nome_RazaoSocial, QtdCaractereLinhaSeparadora))
                        consumidorStringBuilder.AppendLine(item);
                }
                else
                {
                    consumidorStringBuilder.AppendLine("Nome: " + objDocment.destinatario.Nome_RazaoSocial);
                }
                // Same length rule for the ID kind: 11 CPF, 14 CNPJ, otherwise foreign ID.
                var tipo = objDocment.destinatario.CPF_CNPJ_IDEstrangeiro.Length == 11 ? "CONSUMIDOR CPF: " : (objDocment.destinatario.CPF_CNPJ_IDEstrangeiro.Length == 14 ? "CONSUMIDOR CNPJ: " : "CONSUMIDOR ID Estrangeiro: ");
                consumidorStringBuilder.AppendLine(tipo + objDocment.destinatario.CPF_CNPJ_IDEstrangeiro);

                // Delivery place beats the recipient address. Its street line is wrapped, and
                // city/UF/CEP still come from the recipient.
                if (objDocment.localEntrega != null)
                {
                    // Wrapped with Mireria.PrintManager.Util.Tools.DividirString named in full.
                    foreach (var item in Mireria.PrintManager.Util.Tools.DividirString("End.: " + objDocment.localEntrega.Logradouro + ", " + objDocment.localEntrega.Numero + ", " + objDocment.localEntrega.Bairro, QtdCaractereLinhaSeparadora))
                        consumidorStringBuilder.AppendLine(item);



                    consumidorStringBuilder.AppendLine("Cidade: " + objDocment.destinatario.Cidade + " UF: " + objDocment.destinatario.UF.ToString() + " CEP: " + objDocment.destinatario.CEP);

                    if (!string.IsNullOrEmpty(objDocment.localEntrega.Complemento))
                    {
                        consumidorStringBuilder.AppendLine("Compl.: " + objDocment.localEntrega.Complemento);
                    }
                }
                else if (!string.IsNullOrEmpty(objDocment.destinatario.Logradouro))
                {
                    // Street and "number, district" are kept as separate pieces so the narrow
                    // layout can put them on separate lines.
                    var EnderecoDestaca = "End.: " + objDocment.destinatario.Logradouro;
                    var DescricaoEnderecoDestaca = ", " + objDocment.destinatario.Numero + ", " + objDocment.destinatario.Bairro;

                    var CidadeEnt = "Cidade: " + objDocment.destinatario.Cidade;
                    string UF = " UF: " + objDocment.destinatario.UF.ToString();
                    string CEP = string.IsNullOrEmpty(objDocment.destinatario.CEP) ? null : " CEP: " + objDocment.destinatario.CEP;

                    // Under 50 columns: four lines (street, ", number, district", city+UF, CEP).
                    // Wider: two lines. Neither form passes through DividirString.
                    if (QtdCaractereLinhaSeparadora < 50)
                    {
                        consumidorStringBuilder.AppendLine(EnderecoDestaca);
                        consumidorStringBuilder.AppendLine(DescricaoEnderecoDestaca);
                        consumidorStringBuilder.AppendLine(CidadeEnt + UF);
                        // With no CEP the value is null, and AppendLine(null) adds just a line
                        // break, leaving an empty line.
                        consumidorStringBuilder.AppendLine(CEP);
                    }
                    else
                    {
                        // The wide layout joins street and number/district, then city, UF and CEP,
                        // on two lines.
                        consumidorStringBuilder.AppendLine(EnderecoDestaca + DescricaoEnderecoDestaca);
                        consumidorStringBuilder.AppendLine(CidadeEnt + UF + CEP);
                    }

                    if (!string.IsNullOrEmpty(objDocment.destinatario.Complemento))
                    {
                        consumidorStringBuilder.AppendLine("Compl.: " + objDocment.destinatario.Complemento);
                    }
                }
            }
            else
            {
                consumidorStringBuilder.AppendLine("CONSUMIDOR NÃO IDENTIFICADO");
            }

            // Blank line between the consumer part and the number/date part of the text.
            consumidorStringBuilder.AppendLine(string.Empty);

            // Copy label for contingency receipts, null otherwise.
            string ContingenciaEmitidaEm = mRetornoEnvio.Contingencia ? (ContingenciaViaCliente ? "Via Cliente" : "Via Estabelecimento") : null;

            consumidorStringBuilder.AppendLine("NFC-e nº: " + objDocment.NumeroNF.ToString("000000000") + " Série: " + objDocment.Serie.ToString("000"));
            consumidorStringBuilder.AppendLine("Data Emissão: " + objDocment.DataEmissao);
            // For a normal receipt the value is null, so this adds an empty line.
            consumidorStringBuilder.AppendLine(ContingenciaEmitidaEm);
            if (!mRetornoEnvio.Contingencia)
            {
                // Under 50 columns each label and value gets its own line; wider rolls put label
                // and value together.
                if (QtdCaractereLinhaSeparadora < 50)
                {
                    consumidorStringBuilder.AppendLine("Protocolo de Autorização:");

                    consumidorStringBuilder.AppendLine(mRetornoEnvio.ProtocoloRetorno);

                    consumidorStringBuilder.AppendLine("Data de Autorização:");
                    // The "??" has no effect on a non-null ToString() result; an empty result adds
                    // an empty line.
                    consumidorStringBuilder.AppendLine(mRetornoEnvio.DataHoraRetornoSucesso.ToString() ?? "");
                }
                else
                {
                    consumidorStringBuilder.AppendLine("Protocolo de Autorização: " + mRetornoEnvio.ProtocoloRetorno);
                    // Append, not AppendLine, so the text ends without a trailing line break after
                    // the authorization date.
                    consumidorStringBuilder.Append("Data de Autorização: " + mRetornoEnvio.DataHoraRetornoSucesso);
                }
            }

            // Contingency receipts end the text with a blank line and the two-line banner, again
            // without a trailing line break; exactly one of this block and the protocol block
            // runs.
            if (mRetornoEnvio.Contingencia)
            {
                consumidorStringBuilder.AppendLine(string.Empty);
                consumidorStringBuilder.AppendLine("EMITIDA EM CONTINGÊNCIA");
                // The last piece uses Append, so no line break follows the banner.
                consumidorStringBuilder.Append("Pendente de autorização");
            }

            // QR payload as in the full layout, with the contingency flag taken from
            // ContingenciaDataEntrada.
            var conteudoQRCode = NFeManager.Integracao.Controllers.Util.CapturarConteudoQRCodeSefaz(
                 objDocment, (enumTipoAmbientes)mTipoAmbiente, mRetornoEnvio.ChaveAcesso, mRetornoEnvio.DigestValueRetorno, objDocment.VersaoImpressaoQrCodeNFCe, objDocment.ContingenciaDataEntrada != null);
            // One line carries both the QR payload and the consumer text. Above 50 columns it is
            // bold and Direita; otherwise regular with default alignment.
            if (QtdCaractereLinhaSeparadora > 50)
            {
                // Texto and QRCode share one LinhaImpressao; how the two are placed together is up
                // to the printer library.
                document.Add(new LinhaImpressao
                {
                    QRCode = conteudoQRCode,
                    Formatacao = formatacaoNegrito,
                    Texto = consumidorStringBuilder.ToString(),
                    Alinhamento = TipoAlinhamento.Direita
                });
            }
            else
            {
                // Narrow and exactly-50 rolls: regular format, no explicit alignment.
                document.Add(new LinhaImpressao
                {
                    QRCode = conteudoQRCode,
                    Formatacao = formatacaoRegular,
                    Texto = consumidorStringBuilder.ToString()
                });
            }

            InserirLinhaEmBranco();

            #region Informações adicionais
            // Tax-authority note follows the QR block, with its own separator and wrapping.
            if (!string.IsNullOrEmpty(objDocment.InformacaoAdicionalInteresseFisco))
            {
                InserirSeparador();
                var infFisco = Tools.DividirString(objDocment.InformacaoAdicionalInteresseFisco, QtdCaractereLinhaSeparadora);
                foreach (var item in infFisco)
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = item,
                        Formatacao = formatacaoRegular
                    });
                }
            }
            #endregion

            // Total-taxes sentence, with the nullable sum and currency format as in the full
            // layout, wrapped to the width and closed by a separator.
            var TributoTotal = Tools.DividirString("Tributos Totais Incidentes (Lei Federal 12.741/2012): " + objDocment.ProdutosOuServicos.Sum(e => e.ValorTotalTributos).Value.ToString("C") + " Fonte: IBPT", QtdCaractereLinhaSeparadora);
            foreach (var linha in TributoTotal)
            {
                document.Add(new LinhaImpressao
                {
                    Texto = linha,
                    Formatacao = formatacaoRegular
                });
            }
            InserirSeparador();

            #region Informação adicional do contribuinte
            // Contributor notes: the list wins over the single string, and lines containing
            // "CHAMADA" use the large bold format.
            if (objDocment.InformacaoAdicionalInteresseContribuinteLista != null
                && objDocment.InformacaoAdicionalInteresseContribuinteLista.Count > 0)
            {
                foreach (var item in objDocment.InformacaoAdicionalInteresseContribuinteLista)
                {
                    var linhas = Tools.DividirString(item, QtdCaractereLinhaSeparadora);
                    foreach (var linha in linhas)
                    {
                        if (linha.Contains("CHAMADA"))
                        {
                            document.Add(new LinhaImpressao
                            {
                                Texto = linha,
                                Formatacao = formatacaoGrandeNegrito
                            });
                        }
                        else
                        {
                            document.Add(new LinhaImpressao
                            {
                                Texto = linha,
                                Formatacao = formatacaoRegular
                            });
                        }
                    }
                }
                InserirSeparador();
            }
            else if (!string.IsNullOrEmpty(objDocment.InformacaoAdicionalInteresseContribuinte))
            {
                var linhas = Tools.DividirString(objDocment.InformacaoAdicionalInteresseContribuinte, QtdCaractereLinhaSeparadora);
                foreach (var linha in linhas)
                {
                    if (linha.Contains("CHAMADA"))
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = linha,
                            Formatacao = formatacaoGrandeNegrito
                        });
                    }
                    else
                    {
                        document.Add(new LinhaImpressao
                        {
                            Texto = linha,
                            Formatacao = formatacaoRegular
                        });
                    }
                }
                InserirSeparador();
            }
            #endregion

            #region Observações  de trabalho de certificado
            // Observation and card-slip lists close the body as bold, unwrapped lines, each block
            // followed by a blank line.
            if (mListaTextoObservacao != null)
            {
                mListaTextoObservacao.ForEach(e =>
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = e,
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                });
            }
            #endregion

            InserirLinhaEmBranco();

            #region Lista texto imprimir de cartão de crédito
            if (mListaTextoViasCartaoCredito != null)
            {
                mListaTextoViasCartaoCredito.ForEach(e =>
                {
                    document.Add(new LinhaImpressao
                    {
                        Texto = e,
                        Formatacao = formatacaoNegrito,
                        Alinhamento = TipoAlinhamento.Direita
                    });
                });
            }
            #endregion

            InserirLinhaEmBranco();

            // Returns the shared instance lists, as the full generator does; ImprimirDanfe passes
            // them straight on to the printer.
            DadosImpressao impressao = new DadosImpressao();
            impressao.dadosCabecalho = new List<LinhaCabecalho>();
            impressao.dadosCabecalho = documentCabecalho;
            impressao.dadosGerais = new List<LinhaImpressao>();
            impressao.dadosGerais = document;

            return impressao;
        }

        #endregion

        /// <summary>
        /// Appends one line per character (accented vowels, tilde letters, then a to z), each
        /// repeated width − 5 times. Width 54 gives 49-character lines. A width under 5 makes
        /// PadRight throw ArgumentOutOfRangeException. The list is not cleared first.
        /// </summary>
        private void TesteImpressao()
        {
            var tabulacao = "";
            // PadRight on an empty string builds a run of one character; the five-column margin
            // keeps each line inside the width.
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'á'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'é'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'í'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'ó'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'ú'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'Á'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'É'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'Í'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'Ó'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'Ú'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'ã'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'õ'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'Ã'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'Õ'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'a'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'b'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'c'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'd'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'e'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'f'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'g'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'h'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'i'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'j'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'k'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'l'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'm'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'n'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'o'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'p'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'q'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'r'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 's'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 't'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'u'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'v'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'w'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'x'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'y'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });
            document.Add(new LinhaImpressao
            {
                Texto = tabulacao.PadRight(QtdCaractereLinhaSeparadora - 5, 'z'),
                Formatacao = formatacaoRegular,
                Alinhamento = TipoAlinhamento.Direita
            });

        }

        /// <summary>
        /// Wraps text to the line width and appends each piece with the given format and alignment.
        /// This is the only path in the generators that applies Centralizado.
        /// </summary>
        private void AdicionarLinha(string texto, FormatacaoLinhaImpressao formatacao, TipoAlinhamento alinhamento)
        {
            // Each wrapped piece becomes its own line, so a caller-built two-column row longer
            // than the width is split rather than overflowing.
            foreach (var item in Mireria.PrintManager.Util.Tools.DividirString(texto, QtdCaractereLinhaSeparadora))
            {
                document.Add(new LinhaImpressao
                {
                    Texto = item,
                    Formatacao = formatacao,
                    Alinhamento = alinhamento
                });
            }
        }
    }
}
