/*
 * An ApplicationException subtype whose constructors pass the message and inner exception to the
 * base class.
 */
using System;

namespace Lorvara.Core.Exceptions
{
	public class LorvaraCellBeamAppException : ApplicationException
	{
		/// <summary>
		/// With no arguments, a fixed default message is used.
		/// </summary>
		public LorvaraCellBeamAppException() : base("No message available.")
		{
		}
		public LorvaraCellBeamAppException(string msg) : base(msg)
		{
		}
		public LorvaraCellBeamAppException(string msg, Exception ie) : base(msg, ie)
		{
		}
	}
}
