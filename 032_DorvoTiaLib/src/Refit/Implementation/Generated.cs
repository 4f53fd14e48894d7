/*
 * Implements a set of HTTP API client interfaces, one private class per interface, by forwarding
 * each call to Refit's IRequestBuilder. Each class is constructed with an HttpClient and a request
 * builder. Each method boxes its parameters into an object array in declaration order and asks the
 * builder for a delegate, keyed by the method name and the parameter types. It then invokes that
 * delegate with the stored client and the array, and casts the returned object to the method's
 * declared Task type. Every interface member appears twice, once as a public method and once as an
 * explicit implementation with an identical body, so any edit must be made to both copies.
 */
namespace Refit.Implementation {
	/// <summary>
	/// ExcludeFromCodeCoverage keeps these members out of coverage reports, DebuggerNonUserCode
	/// makes the debugger step over them by default, and EditorBrowsable Never hides the container
	/// from IntelliSense completion. Every nested class repeats the same attribute set, so a new
	/// nested implementation should carry it too to behave the same way under tooling.
	/// </summary>
	[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
	[global::System.Diagnostics.DebuggerNonUserCode]
	[global::DorvoTia.LibRefitInternalGenerated.Preserve]
	[global::System.Reflection.Obfuscation(Exclude=true)]
	[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
	internal static class Generated {
		/// <summary>
		/// Forwards the single token request to the builder. Like its siblings, this class holds no
		/// state beyond the client and builder it receives, so one instance can serve repeated
		/// calls without setup between them.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIAuthApi : global::DorvoTia.Lib.ApiClients.IAuthApi
		{
			
			/// <summary>
			/// Turns an interface method, identified by name and parameter types, into a delegate
			/// that sends the request. It is set once in the constructor and read by every method
			/// of this class.
			/// </summary>
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			/// <summary>
			/// Stores both dependencies as given, with no null check. A null builder fails with
			/// NullReferenceException on the first method call, and a null client is handed
			/// unchanged to the builder's delegate.
			/// </summary>
			public DorvoTiaLibApiClientsIAuthApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			/// <summary>
			/// Get-only, so the HttpClient chosen at construction is the one that every request
			/// from this instance is passed to.
			/// </summary>
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage> GetTokenAsync(global::System.Object requestBody)
			{
				// Boxes the body into a one-element array. Position zero must line up with the
				// single entry of the type array on the next line, because the delegate receives
				// arguments by position, not by name.
				var arguments = new object[] { requestBody };
				// Looks up the delegate by the string name plus the parameter type list, and
				// passes null for generic type arguments because the method declares none. It then
				// invokes the delegate with Client and the arguments. The declared result is the
				// raw HttpResponseMessage, not an ApiResponse wrapper. If the delegate produced
				// any other object, the outer cast would throw InvalidCastException.
				return (global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetTokenAsync", new global::System.Type[] { typeof(global::System.Object) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage> global::DorvoTia.Lib.ApiClients.IAuthApi.GetTokenAsync(global::System.Object requestBody)
			{
				// This explicit copy is the one reached when the object is used through the
				// interface. C# binds interface calls to an explicit implementation ahead of a
				// public method with the same signature, so changing only the public method above
				// would not affect interface callers.
				var arguments = new object[] { requestBody };
				// The name string and type array must stay identical to the public copy; otherwise
				// the two entry points could resolve to different builder delegates.
				return (global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetTokenAsync", new global::System.Type[] { typeof(global::System.Object) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// Two customer queries, each in a public and an explicit copy, both returning Refit's
		/// ApiResponse around a ResponseModel of Cliente. ApiResponse carries the response status
		/// alongside the deserialized content in one object.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsICustomerApi : global::DorvoTia.Lib.ApiClients.ICustomerApi
		{
			
			/// <summary>
			/// Shared by both query methods and never reassigned after construction.
			/// </summary>
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsICustomerApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>> GetCustomersAsync(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String nome, global::System.String id, global::System.String cpf_cnpj, global::System.String funcionario_id, global::System.String ultima_sincronizacao)
			{
				// Seven values, boxed in parameter order. A Nullable<int> with no value boxes to a
				// null reference, so page = null becomes null at index 0, while page = 2 becomes a
				// boxed int 2. The strings go in as references, null included. Five entries are
				// strings, so swapping two of them would still match the type array below yet hand
				// each value to the wrong parameter.
				var arguments = new object[] { page, per_page, nome, id, cpf_cnpj, funcionario_id, ultima_sincronizacao };
				// The type array lists the seven parameter types in the same order as the
				// arguments. Together with the name string, it identifies the interface member
				// whose declaration the builder uses to shape the request.
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomersAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String), typeof(global::System.String), typeof(global::System.String), typeof(global::System.String), typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>> GetCustomersByTimestampAsync(global::System.Nullable<long> timestamp, global::System.Nullable<int> page, global::System.Nullable<int> per_page)
			{
				// Index 0 holds the timestamp as a boxed long, or null when the Nullable<long> has
				// no value; for example, timestamp = 1000 gives a boxed 1000L. Indexes 1 and 2
				// follow the same rule for the int paging values.
				var arguments = new object[] { timestamp, page, per_page };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomersByTimestampAsync", new global::System.Type[] { typeof(global::System.Nullable<long>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>> global::DorvoTia.Lib.ApiClients.ICustomerApi.GetCustomersAsync(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String nome, global::System.String id, global::System.String cpf_cnpj, global::System.String funcionario_id, global::System.String ultima_sincronizacao)
			{
				// Interface-facing copy of GetCustomersAsync. Its body must track the public copy
				// exactly, including the order of the seven arguments.
				var arguments = new object[] { page, per_page, nome, id, cpf_cnpj, funcionario_id, ultima_sincronizacao };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomersAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String), typeof(global::System.String), typeof(global::System.String), typeof(global::System.String), typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>> global::DorvoTia.Lib.ApiClients.ICustomerApi.GetCustomersByTimestampAsync(global::System.Nullable<long> timestamp, global::System.Nullable<int> page, global::System.Nullable<int> per_page)
			{
				// Interface-facing copy of GetCustomersByTimestampAsync, with the same three-entry
				// layout of long, int, int.
				var arguments = new object[] { timestamp, page, per_page };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomersByTimestampAsync", new global::System.Type[] { typeof(global::System.Nullable<long>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// One paging method that returns a ResponseModel of ClienteFone inside ApiResponse. Apart
		/// from the result type and the parameter name perPage, it follows the same forwarding
		/// pattern as the classes above.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsICustomerContactsApi : global::DorvoTia.Lib.ApiClients.ICustomerContactsApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsICustomerContactsApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.ClienteFone>>> GetCustomersContactsAsync(global::System.Nullable<int> page, global::System.Nullable<int> perPage)
			{
				// Both values may be null; for example, page = 1 and perPage = null give the array
				// { 1, null }. What a null paging value does to the request is decided inside the
				// builder's delegate.
				var arguments = new object[] { page, perPage };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.ClienteFone>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomersContactsAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.ClienteFone>>> global::DorvoTia.Lib.ApiClients.ICustomerContactsApi.GetCustomersContactsAsync(global::System.Nullable<int> page, global::System.Nullable<int> perPage)
			{
				// Must mirror the public copy above, since interface callers land here.
				var arguments = new object[] { page, perPage };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.ClienteFone>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomersContactsAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// Two members: a lookup of one record by integer id and a paged listing. Their cast
		/// targets differ because only the listing wraps its result in ResponseModel.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsICustomerFinancialsDetailsApi : global::DorvoTia.Lib.ApiClients.ICustomerFinancialsDetailsApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsICustomerFinancialsDetailsApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::Mireria.DataManager.Modelo.Cliente>> GetCustomerFinancialDetailByIdAsync(global::System.Int32 id)
			{
				// Int32 cannot be null, so index 0 always holds a boxed int; with id = 0 the array
				// is { 0 }, not { null }.
				var arguments = new object[] { id };
				// The result is ApiResponse of a single Cliente with no ResponseModel envelope, so
				// this cast target differs from the listing method's.
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::Mireria.DataManager.Modelo.Cliente>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomerFinancialDetailByIdAsync", new global::System.Type[] { typeof(global::System.Int32) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>> GetCustumersFinancialsDetailsAsync(global::System.Nullable<int> page, global::System.Nullable<int> perPage)
			{
				// Both paging values are optional; the two-entry layout matches the contacts
				// listing above.
				var arguments = new object[] { page, perPage };
				// The name string must equal the interface member name as declared, character for
				// character, because the builder locates the member by this string. Renaming the
				// interface method without updating both copies here breaks the lookup.
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustumersFinancialsDetailsAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::Mireria.DataManager.Modelo.Cliente>> global::DorvoTia.Lib.ApiClients.ICustomerFinancialsDetailsApi.GetCustomerFinancialDetailByIdAsync(global::System.Int32 id)
			{
				// Explicit copy; the name string and the single Int32 type must match the public
				// copy.
				var arguments = new object[] { id };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::Mireria.DataManager.Modelo.Cliente>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustomerFinancialDetailByIdAsync", new global::System.Type[] { typeof(global::System.Int32) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>> global::DorvoTia.Lib.ApiClients.ICustomerFinancialsDetailsApi.GetCustumersFinancialsDetailsAsync(global::System.Nullable<int> page, global::System.Nullable<int> perPage)
			{
				var arguments = new object[] { page, perPage };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Cliente>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetCustumersFinancialsDetailsAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// A single paged query returning ResponseModel of Vendedor, forwarded in the same way as
		/// the customer queries.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIEmployeeApi : global::DorvoTia.Lib.ApiClients.IEmployeeApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIEmployeeApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Vendedor>>> getEmployees(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String nome, global::System.String ultima_sincronizacao)
			{
				// Four entries: the two nullable paging ints followed by two strings, in the order
				// the interface declares them.
				var arguments = new object[] { page, per_page, nome, ultima_sincronizacao };
				// The lookup string keeps the member's lowercase first letter, matching how
				// getEmployees is declared on the interface.
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Vendedor>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("getEmployees", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String), typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Vendedor>>> global::DorvoTia.Lib.ApiClients.IEmployeeApi.getEmployees(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String nome, global::System.String ultima_sincronizacao)
			{
				// Explicit copy, reached through the interface, with the same four-entry layout.
				var arguments = new object[] { page, per_page, nome, ultima_sincronizacao };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Vendedor>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("getEmployees", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String), typeof(global::System.String) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// Holds one parameterless member that returns a ResponseModel of
		/// EmpresaConfiguracaoChaveModel inside ApiResponse.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIEmpresaConfiguracaoChaveApi : global::DorvoTia.Lib.ApiClients.IEmpresaConfiguracaoChaveApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIEmpresaConfiguracaoChaveApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.EmpresaConfiguracaoChaveModel>>> GetEmpresaConfiguracaoChaves()
			{
				// No parameters, so the argument array is empty. It is still passed to the
				// delegate exactly as a filled array would be, which keeps the call shape uniform
				// across all methods.
				var arguments = new object[] {  };
				// An empty type array selects the member of that name that takes no parameters.
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.EmpresaConfiguracaoChaveModel>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetEmpresaConfiguracaoChaves", new global::System.Type[] {  }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.EmpresaConfiguracaoChaveModel>>> global::DorvoTia.Lib.ApiClients.IEmpresaConfiguracaoChaveApi.GetEmpresaConfiguracaoChaves()
			{
				// Explicit copy; same empty argument and type arrays.
				var arguments = new object[] {  };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.EmpresaConfiguracaoChaveModel>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetEmpresaConfiguracaoChaves", new global::System.Type[] {  }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// One paged query with an optional name filter, returning a ResponseModel of Grupo.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIGroupApi : global::DorvoTia.Lib.ApiClients.IGroupApi
		{
			
			/// <summary>
			/// Same role as in every other class here: the builder consulted on each call.
			/// </summary>
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIGroupApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Grupo>>> getGroups(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String nome)
			{
				// Three entries: page, per_page, then the name filter. A null filter is boxed as a
				// null reference, just like a null Nullable<int>.
				var arguments = new object[] { page, per_page, nome };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Grupo>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("getGroups", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Grupo>>> global::DorvoTia.Lib.ApiClients.IGroupApi.getGroups(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String nome)
			{
				// Explicit copy; argument order must match the public copy.
				var arguments = new object[] { page, per_page, nome };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Grupo>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("getGroups", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// The largest implementation here, with six members, each in a public and an explicit
		/// copy. Most results are ApiResponse over ResponseModel. GetOrdersTotal returns
		/// ApiResponse over its DTO directly, and UnlockOrder returns a plain Task with no result
		/// value.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIOrderApi : global::DorvoTia.Lib.ApiClients.IOrderApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIOrderApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoPreVendaBriveVoDto>>> GetOrders(global::System.Collections.Generic.IDictionary<global::System.String, global::System.String> queryParams)
			{
				// The whole dictionary is a single argument at index 0; its keys and values are
				// not spread into the array. How they become parts of the request is decided by
				// the builder from the interface declaration.
				var arguments = new object[] { queryParams };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoPreVendaBriveVoDto>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetOrders", new global::System.Type[] { typeof(global::System.Collections.Generic.IDictionary<global::System.String, global::System.String>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoVendaCompletaBriveVoDto>>> GetFullOrder(global::System.String id, global::System.Nullable<bool> bloquear)
			{
				// id is a string and bloquear is a Nullable<bool>, so both can be null. bloquear =
				// true boxes to a bool, and bloquear = null boxes to a null reference.
				var arguments = new object[] { id, bloquear };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoVendaCompletaBriveVoDto>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetFullOrder", new global::System.Type[] { typeof(global::System.String), typeof(global::System.Nullable<bool>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::System.Object>>> CreateOrder(global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoInsertDto pedidoDto)
			{
				// The insert DTO is passed as one object at index 0. Any conversion into request
				// content happens inside the builder's delegate.
				var arguments = new object[] { pedidoDto };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::System.Object>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("CreateOrder", new global::System.Type[] { typeof(global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoInsertDto) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoTotalizadorDto>> GetOrdersTotal(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.Nullable<int> caixa_id)
			{
				// caixa_id uses the same nullable-int boxing as page and per_page, giving three
				// entries that may each be null.
				var arguments = new object[] { page, per_page, caixa_id };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoTotalizadorDto>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetOrdersTotal", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoConsultarGuidDto>>> GetOrderGuid(global::System.String guid)
			{
				// The guid arrives as a string and is passed through unchanged; no parsing or
				// format check is done here.
				var arguments = new object[] { guid };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoConsultarGuidDto>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetOrderGuid", new global::System.Type[] { typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task UnlockOrder(global::System.String guid)
			{
				// Same single-string layout as GetOrderGuid; only the name string and the return
				// cast differ.
				var arguments = new object[] { guid };
				// The cast target is the non-generic Task, so callers can await completion but
				// receive no value. Because Task<T> derives from Task, the cast would also succeed
				// if the delegate returned a generic task.
				return (global::System.Threading.Tasks.Task)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("UnlockOrder", new global::System.Type[] { typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoPreVendaBriveVoDto>>> global::DorvoTia.Lib.ApiClients.IOrderApi.GetOrders(global::System.Collections.Generic.IDictionary<global::System.String, global::System.String> queryParams)
			{
				// The type array spells the dictionary type without a space after the comma. It is
				// the same type as in the public copy, so both copies resolve the same member.
				var arguments = new object[] { queryParams };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoPreVendaBriveVoDto>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetOrders", new global::System.Type[] { typeof(global::System.Collections.Generic.IDictionary<global::System.String,global::System.String>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoVendaCompletaBriveVoDto>>> global::DorvoTia.Lib.ApiClients.IOrderApi.GetFullOrder(global::System.String id, global::System.Nullable<bool> bloquear)
			{
				// Explicit copy of GetFullOrder, with the same string-then-Nullable<bool> layout.
				var arguments = new object[] { id, bloquear };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoVendaCompletaBriveVoDto>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetFullOrder", new global::System.Type[] { typeof(global::System.String), typeof(global::System.Nullable<bool>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::System.Object>>> global::DorvoTia.Lib.ApiClients.IOrderApi.CreateOrder(global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoInsertDto pedidoDto)
			{
				// Explicit copy of CreateOrder; the DTO type in the array must match the interface
				// parameter type.
				var arguments = new object[] { pedidoDto };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::System.Object>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("CreateOrder", new global::System.Type[] { typeof(global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoInsertDto) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoTotalizadorDto>> global::DorvoTia.Lib.ApiClients.IOrderApi.GetOrdersTotal(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.Nullable<int> caixa_id)
			{
				// Explicit copy of GetOrdersTotal, with three nullable ints in the same order.
				var arguments = new object[] { page, per_page, caixa_id };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoTotalizadorDto>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetOrdersTotal", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoConsultarGuidDto>>> global::DorvoTia.Lib.ApiClients.IOrderApi.GetOrderGuid(global::System.String guid)
			{
				// Explicit copy of GetOrderGuid.
				var arguments = new object[] { guid };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoConsultarGuidDto>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetOrderGuid", new global::System.Type[] { typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task global::DorvoTia.Lib.ApiClients.IOrderApi.UnlockOrder(global::System.String guid)
			{
				// Explicit copy of UnlockOrder, reached through the interface; it returns the same
				// non-generic Task.
				var arguments = new object[] { guid };
				return (global::System.Threading.Tasks.Task)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("UnlockOrder", new global::System.Type[] { typeof(global::System.String) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// Two members with identical parameter lists, differing only in the name string passed to
		/// the builder. That string is therefore the only thing that tells the two requests apart.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIProductApi : global::DorvoTia.Lib.ApiClients.IProductApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIProductApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>> GetProductsAsync(global::System.Nullable<long> timestamp, global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.Boolean gzip)
			{
				// gzip is a non-nullable bool, so index 3 always holds true or false. With
				// timestamp = null, page = 1, per_page = 100 and gzip = true, the array is { null,
				// 1, 100, true }.
				var arguments = new object[] { timestamp, page, per_page, gzip };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetProductsAsync", new global::System.Type[] { typeof(global::System.Nullable<long>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.Boolean) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>> GetProductsByTimeStampAsync(global::System.Nullable<long> timestamp, global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.Boolean gzip)
			{
				// Same argument layout as GetProductsAsync. Only the lookup name below changes, so
				// copying one body into the other without editing the string would send both calls
				// to the same interface member.
				var arguments = new object[] { timestamp, page, per_page, gzip };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetProductsByTimeStampAsync", new global::System.Type[] { typeof(global::System.Nullable<long>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.Boolean) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>> global::DorvoTia.Lib.ApiClients.IProductApi.GetProductsAsync(global::System.Nullable<long> timestamp, global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.Boolean gzip)
			{
				// Explicit copy of GetProductsAsync; it must keep the four-entry layout of long,
				// int, int, bool.
				var arguments = new object[] { timestamp, page, per_page, gzip };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetProductsAsync", new global::System.Type[] { typeof(global::System.Nullable<long>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.Boolean) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>> global::DorvoTia.Lib.ApiClients.IProductApi.GetProductsByTimeStampAsync(global::System.Nullable<long> timestamp, global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.Boolean gzip)
			{
				// Explicit copy of GetProductsByTimeStampAsync, with the name string spelled as
				// the interface declares it.
				var arguments = new object[] { timestamp, page, per_page, gzip };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.Mercadoria>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetProductsByTimeStampAsync", new global::System.Type[] { typeof(global::System.Nullable<long>), typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.Boolean) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// One paged query with an optional produto_id filter, returning a ResponseModel of
		/// MercadoriaCombo.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIRestaurantApi : global::DorvoTia.Lib.ApiClients.IRestaurantApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIRestaurantApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.MercadoriaCombo>>> getCombos(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String produto_id)
			{
				// produto_id is a string at index 2, after the two nullable paging ints; any of
				// the three may be null.
				var arguments = new object[] { page, per_page, produto_id };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.MercadoriaCombo>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("getCombos", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.MercadoriaCombo>>> global::DorvoTia.Lib.ApiClients.IRestaurantApi.getCombos(global::System.Nullable<int> page, global::System.Nullable<int> per_page, global::System.String produto_id)
			{
				// Explicit copy; it must match the public copy's order and types.
				var arguments = new object[] { page, per_page, produto_id };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.ResponseModel<global::Mireria.DataManager.Modelo.MercadoriaCombo>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("getCombos", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Nullable<int>), typeof(global::System.String) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// Its one member returns a LegacyResponseModel wrapping a List, a different envelope from
		/// the ResponseModel used by the other classes, so its cast targets a separate closed
		/// generic type.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibApiClientsIVinculoFiscalApi : global::DorvoTia.Lib.ApiClients.IVinculoFiscalApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibApiClientsIVinculoFiscalApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.LegacyResponseModel<global::System.Collections.Generic.List<global::DorvoTia.Lib.Models.VinculoFiscalApiModel>>>> GetVinculosFiscaisAsync(global::System.Nullable<int> page, global::System.Boolean gzip)
			{
				// Two entries: the optional page and the always-present gzip flag. For example,
				// page = null with gzip = false gives { null, false }.
				var arguments = new object[] { page, gzip };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.LegacyResponseModel<global::System.Collections.Generic.List<global::DorvoTia.Lib.Models.VinculoFiscalApiModel>>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetVinculosFiscaisAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Boolean) }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.LegacyResponseModel<global::System.Collections.Generic.List<global::DorvoTia.Lib.Models.VinculoFiscalApiModel>>>> global::DorvoTia.Lib.ApiClients.IVinculoFiscalApi.GetVinculosFiscaisAsync(global::System.Nullable<int> page, global::System.Boolean gzip)
			{
				// Explicit copy; the Nullable<int> and Boolean types must stay in this order.
				var arguments = new object[] { page, gzip };
				return (global::System.Threading.Tasks.Task<global::Refit.ApiResponse<global::DorvoTia.Lib.Models.LegacyResponseModel<global::System.Collections.Generic.List<global::DorvoTia.Lib.Models.VinculoFiscalApiModel>>>>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetVinculosFiscaisAsync", new global::System.Type[] { typeof(global::System.Nullable<int>), typeof(global::System.Boolean) }, null))(Client, arguments); 
			}
		}
		
		/// <summary>
		/// Implements an interface from the Tests namespace with the same forwarding pattern. Its
		/// single parameterless method returns the raw HttpResponseMessage.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
		[global::System.Diagnostics.DebuggerNonUserCode]
		[global::DorvoTia.LibRefitInternalGenerated.Preserve]
		[global::System.Reflection.Obfuscation(Exclude=true)]
		[global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		private class DorvoTiaLibTestsIStackOverflowApi : global::DorvoTia.Lib.Tests.IStackOverflowApi
		{
			
			readonly global::Refit.IRequestBuilder requestBuilder;
			
			public DorvoTiaLibTestsIStackOverflowApi(global::System.Net.Http.HttpClient client, global::Refit.IRequestBuilder requestBuilder)
			{
				Client = client;
				this.requestBuilder = requestBuilder;
			}
			
			public global::System.Net.Http.HttpClient Client { get; }

			/// <inheritdoc />
			public global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage> GetQuestionsAsync()
			{
				// Empty arguments and an empty type list, as for GetEmpresaConfiguracaoChaves. The
				// explicit copy below is the one reached through the interface.
				var arguments = new object[] {  };
				return (global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetQuestionsAsync", new global::System.Type[] {  }, null))(Client, arguments); 
			}
			
			/// <inheritdoc />
			global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage> global::DorvoTia.Lib.Tests.IStackOverflowApi.GetQuestionsAsync()
			{
				var arguments = new object[] {  };
				return (global::System.Threading.Tasks.Task<global::System.Net.Http.HttpResponseMessage>)((global::System.Func<global::System.Net.Http.HttpClient, object[], object>)requestBuilder.BuildRestResultFuncForMethod("GetQuestionsAsync", new global::System.Type[] {  }, null))(Client, arguments); 
			}
		}
	}
}
