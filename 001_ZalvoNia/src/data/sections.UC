name=152x152x23;h=152.4;b=152.2;tweb=5.8;tflange=6.8;root=7.6;advanced=no
name=203x203x46;h=203.2;b=203.6;tweb=7.2;tflange=11.0;root=10.2;advanced=no
name=254x254x73;h=254.1;b=254.6;tweb=8.6;tflange=14.2;root=12.7;advanced=no
name=305x305x97;h=307.9;b=305.3;tweb=9.9;tflange=15.4;root=15.2;advanced=no
name=356x368x129;h=355.6;b=368.6;tweb=10.4;tflange=17.5;root=15.2;advanced=no
