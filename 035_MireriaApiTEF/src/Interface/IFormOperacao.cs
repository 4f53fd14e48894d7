/*
 * Declares three operations a form implements: layout, thread start, iteration.
 */
namespace Mireria.Api.TEF.Interface
{
    public interface IFormOperacao
    {
        void DefinirLayout();

        void IniciarThread();

        void Iteracao();
    }
}
