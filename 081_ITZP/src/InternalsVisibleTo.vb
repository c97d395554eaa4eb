' ITOP (ClsITO09D) がログ用の ITZ99Z フィールドを設定する
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ITOP")>
