namespace wp_CSharp02.Properties
{
	
	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
	[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
	[global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
	internal class Resources
	{
		
		internal Resources()
		{
		}
		
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		public static global::System.Resources.ResourceManager ResourceManager
		{
			get
			{
				if ((object.ReferenceEquals(wp_CSharp02.Properties.Resources._resMgr, null)))
				{
					global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("wp_CSharp02.Properties.Resources", typeof(wp_CSharp02.Properties.Resources).Assembly);
					wp_CSharp02.Properties.Resources._resMgr = temp;
				}
				return wp_CSharp02.Properties.Resources._resMgr;
			}
		}
		
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		public static global::System.Globalization.CultureInfo Culture
		{
			get
			{
				return wp_CSharp02.Properties.Resources._resCulture;
			}
			set
			{
				wp_CSharp02.Properties.Resources._resCulture = value;
			}
		}
		
		private static global::System.Resources.ResourceManager _resMgr;
		
		private static global::System.Globalization.CultureInfo _resCulture;
	}
}
