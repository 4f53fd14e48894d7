using System.Collections.Generic;

// Category as read back from the menu (GetCategories, GetCategoryById). ../CategoryModel.cs holds
// another class of the same name, the body of the create and update calls, so this one lives in
// its own namespace.
namespace QuadeRix.Api.Models.QuadeRixModels.CategoryManagement.Menu
{
    /// <summary>
    /// Menu category as exchanged with the platform. ordem is typed object, so the server may send
    /// either a number or null. opcoes lists the presentation types that apply to the category.
    /// </summary>
    public class CategoryModel
    {
        /// <summary>
        /// Representa o id da categoria
        /// </summary>
        public int id_categoria { get; set; }
        /// <summary>
        /// Representa o id da culinária comercial
        /// </summary>
        public int id_culinaria { get; set; }
        /// <summary>
        /// Representa a posição na tabela de exibição
        /// </summary>
        public object ordem { get; set; }
        /// <summary>
        /// Representa o código da categoria
        /// </summary>
        public string codigo { get; set; }
        /// <summary>
        /// Representa o nome da categoria
        /// </summary>
        public string nome { get; set; }
        /// <summary>
        /// Representa a descrição da categoria
        /// </summary>
        public string descricao { get; set; }
        /// <summary>
        /// Representa o inicio do período de tempo em que esta categoria poderá ser apresentada
        /// </summary>
        public string inicio { get; set; }
        /// <summary>
        /// Representa o fim do período de tempo em que esta categoria poderá ser apresentada
        /// </summary>
        public string fim { get; set; }
        /// <summary>
        /// Representa se esta categoria está ativada ou não
        /// </summary>
        public int ativo { get; set; }
        /// <summary>
        /// Representa como devemos listar os itens para a visualização "lado a lado", (ex.: Menor Valor, Maior Valor)
        /// </summary>
        public string opcao_meia { get; set; }
        /// <summary>
        /// Representa o indentificador deste estabelecimento
        /// </summary>
        public int id_estabelecimento { get; set; }
        /// <summary>
        /// Representa a lista de horários de disponibilidade de cada dia da semana
        /// </summary>
        public DisponibilidadeModel disponivel { get; set; }
        /// <summary>
        /// Representa a lista de identificadores (strings) dos tipos de presentações disponiveis, (ex., pizza, esfiha, crepioca, bomboniere)
        /// </summary>
        public List<string> opcoes { get; set; }
    }

    /// <summary>
    /// Availability for each weekday, with 1 meaning available and 0 meaning inactive. Any other
    /// integer is accepted by the type unchanged.
    /// </summary>
    public class DisponibilidadeModel
    {
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int domingo { get; set; }
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int segunda { get; set; }
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int terca { get; set; }
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int quarta { get; set; }
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int quinta { get; set; }
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int sexta { get; set; }
        /// <summary>
        /// Representa 1 se disponível, 0 se inativo
        /// </summary>
        public int sabado { get; set; }
    }
}
