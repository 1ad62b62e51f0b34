namespace SY058SPS.net.sagepayments.www
{
  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_AUTHONLYCompletedEventHandler(object sender, BANKCARD_AUTHONLYCompletedEventArgs e);

  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_CREDITCompletedEventHandler(object sender, BANKCARD_CREDITCompletedEventArgs e);

  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_CREDIT_OR_REFUNDCompletedEventHandler(object sender, BANKCARD_CREDIT_OR_REFUNDCompletedEventArgs e);

  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_FORCECompletedEventHandler(object sender, BANKCARD_FORCECompletedEventArgs e);

  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_PRIOR_AUTH_SALECompletedEventHandler(object sender, BANKCARD_PRIOR_AUTH_SALECompletedEventArgs e);

  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_RECURRING_AUTHONLYCompletedEventHandler(object sender, BANKCARD_RECURRING_AUTHONLYCompletedEventArgs e);

  [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
  public delegate void BANKCARD_RECURRING_SALECompletedEventHandler(object sender, BANKCARD_RECURRING_SALECompletedEventArgs e);
}
