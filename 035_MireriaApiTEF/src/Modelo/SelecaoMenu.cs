/*
 * Pairs a menu string with the option chosen from it; both are set by the constructor and stay
 * writable afterwards.
 */
namespace Mireria.Api.TEF.Modelo
{
    public class SelecaoMenu
    {
        public SelecaoMenu(string mMenu, string mOpcaoSelecionada)
        {
            Menu = mMenu;
            OpcaoSelecionada = mOpcaoSelecionada;
        }

        public string Menu { get; set; }
        public string OpcaoSelecionada { get; set; }
    }
}
