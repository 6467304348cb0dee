/*
 * Validation contract returning a bool, optionally with detailed LorvaraValidationResults.
 */
namespace Lorvara.Core.Interfaces
{
    using Lorvara.Core.Validation;

    public interface ILorvaraValidatable
    {
        bool Validate();
        bool Validate(out LorvaraValidationResults validationResults);
    }
}
