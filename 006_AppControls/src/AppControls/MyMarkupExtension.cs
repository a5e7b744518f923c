/*
 * Returns the extension instance itself from ProvideValue, so XAML using it receives that same
 * object.
 */
using System;
using System.Windows.Markup;

namespace AppControls
{
   public class MyMarkupExtension:MarkupExtension
    {
       public MyMarkupExtension()
       {}

       public override object ProvideValue(IServiceProvider serviceProvider)
       {
           return this;
       }


   }
}
