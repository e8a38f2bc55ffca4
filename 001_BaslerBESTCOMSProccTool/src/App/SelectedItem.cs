namespace Basler.BESTCOMSPro.ccTool.App
{
   /// <summary>
   /// The data behind the selected item (used as a return value for the GetSelectedItem() call.
   /// </summary>
   public class SelectedItem
   {
      /// <summary>
      /// Only the fields that match the chosen constructor are set; the others stay null.
      /// </summary>
      private SelectedItemTypes _type;
      private IBlock _block;
      private IBlockIO _io;
      private Link _link;
      private CommentBlock _comment;

      /// <summary>
      /// A constructor for only initializing a comment
      /// </summary>
      /// <param name="type"></param>
      /// <param name="comment"></param>
      internal SelectedItem(SelectedItemTypes type, CommentBlock comment)
      {
         _type = type;
         _comment = comment;
      }

      /// <summary>
      /// A constructor for only initializing a link
      /// </summary>
      /// <param name="type"></param>
      /// <param name="link"></param>
      internal SelectedItem(SelectedItemTypes type, Link link)
      {
         _type = type;
         _link = link;
      }

      /// <summary>
      /// A constructor for initializing a block and a io.
      /// </summary>
      /// <param name="type"></param>
      /// <param name="block"></param>
      /// <param name="io"></param>
      internal SelectedItem(SelectedItemTypes type, IBlock block, IBlockIO io)
      {
         _type = type;
         _block = block;
         _io = io;
      }

      /// <summary>
      /// A constructor with only a block initialized
      /// </summary>
      /// <param name="type"></param>
      /// <param name="block"></param>
      internal SelectedItem(SelectedItemTypes type, IBlock block)
      {
         _type = type;
         _block = block;
      }

      /// <summary>
      /// A constructor with nothing initialized
      /// </summary>
      internal SelectedItem()
      {
         _type = SelectedItemTypes.Nothing;
      }

      /// <summary>
      /// The type of item that is selected.
      /// </summary>
      public SelectedItemTypes SelectedItemType
      {
         get { return _type; }
      }

      /// <summary>
      /// The selected block.
      /// </summary>
      public IBlock Block
      {
         get { return _block; }
      }

      /// <summary>
      /// The selected input.
      /// </summary>
      public IBlockIO Input
      {
         // Input and Output return the same field; SelectedItemType tells which one the stored
         // port is.
         get { return _io; }
      }

      /// <summary>
      /// The selected output.
      /// </summary>
      public IBlockIO Output
      {
         get { return _io; }
      }

      /// <summary>
      /// The selected link.
      /// </summary>
      public Link Link
      {
         get { return _link; }
      }

      /// <summary>
      /// The selected comment.
      /// </summary>
      public CommentBlock Comment
      {
         get { return _comment; }
      }
   }
}
