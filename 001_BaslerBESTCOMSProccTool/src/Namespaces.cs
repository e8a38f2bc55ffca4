// Namespaces that the files name in using lines but that hold nothing of their own here.
namespace Basler.BESTCOMSPro.ccTool.Config { }
namespace Basler.BESTCOMSPro.ccTool.Commands { }
namespace Basler.BESTCOMSPro.ccTool.TelecommReport { }
namespace Basler.BESTCOMSPro.ccTool.Protocols { }
namespace Basler.BESTCOMSPro.ccTool.GUI { }
namespace Basler.BESTCOMSPro.ccTool.Factories { }
namespace Basler.BESTCOMSPro.ccTool.Data { }
namespace Basler.BESTCOMSPro.ccTool.ComtradeViewer { }
namespace Basler.BESTCOMSPro.Utilities.Tools { }
namespace Basler.BESTCOMSPro.Utilities.ErrorNotify { }
namespace Basler.BESTCOMSPro.Utilities.Dialogs { }
namespace Basler.BESTCOMSPro.Utilities.DeviceDns { }
namespace Basler.BESTCOMSPro.DataLibrary.OrderedSet { }
namespace Basler.BESTCOMSPro.DataLibrary.Msg { }
