/*
 * Declares an attribute, allowed on assemblies and classes and repeatable on one target, that
 * stores a product code and a product GUID given to its constructor and exposes both read-only.
 */
namespace C1.Util.Licensing
{
	using System;
	using System.Reflection;
	using System.Security.Cryptography;
	using System.Security.Cryptography.X509Certificates;

	#region PRODUCT ATTRIBUTES (WINNT).
	/// <summary>
	/// Product information.
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class, Inherited = false, AllowMultiple = true)]
	internal class C1ProductInfoAttribute : Attribute
	{
		// Fields.
		private string _productCode;
		/// <summary>
		/// Both fields are set only by the constructor and are never changed afterwards.
		/// </summary>
		private string _productGUID;

		// Constructors.
		public C1ProductInfoAttribute(string productCode, string productGUID)
		{
			// Set members.
			_productCode = productCode;
			_productGUID = productGUID;
		}

		// Properties.
		public string ProductCode
		{
			get { return _productCode; }
		}
		public string ProductGUID
		{
			get { return _productGUID; }
		}
	}
	#endregion
}
