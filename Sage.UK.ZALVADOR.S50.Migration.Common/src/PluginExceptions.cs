using System;
using System.Runtime.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Base Exception class for all Migration exceptions
	/// </summary>
	[Serializable]
	public class MigrationException : ApplicationException
	{
		/// <summary>
		/// Public Ctor used to create migration exceptions
		/// </summary>
		public MigrationException(string message, Exception innerException) : base(message, innerException){}

		public MigrationException(string message):base(message){}

		#region Constructors

		public MigrationException() {}

		public MigrationException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion
	}

	/// <summary>
	/// Base Exception class for any exceptions that occur during the Prescan
	/// </summary>
	[Serializable]
	public class PrescanException : ApplicationException
	{
		public PrescanException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public PrescanException(string message): base(message)
		{
		}

		#region Constructors

		public PrescanException(){}

		public PrescanException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion
	}

	/// <summary>
	/// Base Exception class for any exceptions that occur within the wizard
	/// </summary>
	[Serializable]
	public class WizardException : ApplicationException
	{
		public WizardException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public WizardException(string message) : base(message)
		{
		}

		public WizardException()
		{
		}

		public WizardException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}

	/// <summary>
	/// Exception class to raise when a standard fragmentation error occurs
	/// </summary>
	[Serializable]
	public class FragmentationException : ApplicationException
	{
		public FragmentationException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public FragmentationException(string message): base(message)
		{
		}

		#region Constructors

		public FragmentationException(){}

		public FragmentationException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion
	}

	/// <summary>
	/// Exception class to raise when a standard trial balance error occurs
	/// </summary>
	[Serializable]
	public class TrialBalanceException : ApplicationException
	{
		public TrialBalanceException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public TrialBalanceException(string message):base(message)
		{
		}

		#region Constructors

		public TrialBalanceException() {}

		public TrialBalanceException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion
	}

	/// <summary>
	/// Exception class to raise when a excel security error occurs
	/// </summary>
	[Serializable]
	public class ExcelSecurityException : ApplicationException
	{
		public ExcelSecurityException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public ExcelSecurityException(string message) : base(message)
		{
		}

		#region Constructors

		public ExcelSecurityException()
		{
		}

		public ExcelSecurityException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion

		/// <summary>
		/// Name of the belongs to lookup field
		/// </summary>
        public string FieldName { get; set; }
	}

	/// <summary>
	/// Exception class to raise when a excel security error occurs
	/// </summary>
	[Serializable]
	public class ExcelSecurityExceptions : ApplicationException
	{
		public ExcelSecurityExceptions(string message, Exception innerException) : base(message, innerException)
		{
			Exceptions = new System.Collections.Generic.List<ExcelSecurityException>();
		}

		public ExcelSecurityExceptions(string message) : base(message)
		{
			Exceptions = new System.Collections.Generic.List<ExcelSecurityException>();
		}

		#region Constructors

		public ExcelSecurityExceptions() { Exceptions = new System.Collections.Generic.List<ExcelSecurityException>(); }

		public void AddException(ExcelSecurityException ex)
		{
			Exceptions.Add(ex);
		}

		public ExcelSecurityExceptions(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion

		/// <summary>
		/// Collection of potential Exceptions
		/// </summary>
        public System.Collections.Generic.List<ExcelSecurityException> Exceptions { get; private set; }

		/// <summary>
		/// Count of Exceptions
		/// </summary>
        public int Count()
        {
            return Exceptions.Count;
        }
	}

	/// <summary>
	/// Exception class to attempts to launch destination executable
	/// </summary>
	[Serializable]
	public class LaunchDestinationExeException : ApplicationException
	{
		public LaunchDestinationExeException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public LaunchDestinationExeException(string message) : base(message)
		{
		}

		#region Constructors

		public LaunchDestinationExeException()
		{
		}

		public LaunchDestinationExeException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion
	}

	/// <summary>
	/// Exception class to raise when a standard Source error occurs
	/// </summary>
	[Serializable]
	public class SourceException : ApplicationException
	{
		public SourceException(string message, Exception innerException)
			: base(message, innerException)
		{
		}

		public SourceException(string message)
			: base(message)
		{
		}

		#region Constructors

		public SourceException()
		{
		}

		public SourceException(SerializationInfo info, StreamingContext context) : base(info, context) { }

		#endregion
	}

}
