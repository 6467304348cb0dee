/*
 * Adds IsDisposed so callers can test state before using the object.
 */
namespace Lorvara.Core.Interfaces
{
    using System;

    public interface ILorvaraDisposable : IDisposable
    {
        bool IsDisposed();
    }
}
